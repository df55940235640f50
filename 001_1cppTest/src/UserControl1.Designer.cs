using System.Windows.Forms;

namespace _1cppTest
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class UserControl1 : UserControl
	{
		// UserControl переопределяет dispose для очистки списка компонентов.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		private System.ComponentModel.IContainer components;

		// Требуемый дизайнером
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.TextBox1 = new System.Windows.Forms.TextBox();
			this.Button1 = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// TextBox1
			// 
			this.TextBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this.TextBox1.Location = new System.Drawing.Point(3, 3);
			this.TextBox1.Name = "TextBox1";
			this.TextBox1.Size = new System.Drawing.Size(100, 20);
			this.TextBox1.TabIndex = 1;
			// 
			// Button1
			// 
			this.Button1.Location = new System.Drawing.Point(15, 55);
			this.Button1.Name = "Button1";
			this.Button1.Size = new System.Drawing.Size(116, 47);
			this.Button1.TabIndex = 2;
			this.Button1.Text = "Button1";
			this.Button1.UseVisualStyleBackColor = true;
			// 
			// UserControl1
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.Button1);
			this.Controls.Add(this.TextBox1);
			this.Name = "UserControl1";
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		private TextBox _TextBox1;

		internal virtual TextBox TextBox1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _TextBox1;
			}

			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = this.TextBox1_TextChanged;
				if (_TextBox1 != null)
				{
					_TextBox1.TextChanged -= eventHandler;
				}

				_TextBox1 = value;
				if (_TextBox1 != null)
				{
					_TextBox1.TextChanged += eventHandler;
				}
			}
		}

		private Button _Button1;

		internal virtual Button Button1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Button1;
			}

			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = this.Button1_Click;
				if (_Button1 != null)
				{
					_Button1.Click -= eventHandler;
				}

				_Button1 = value;
				if (_Button1 != null)
				{
					_Button1.Click += eventHandler;
				}
			}
		}
	}
}
