/*
 * Exposes the user control to COM hosts as an ActiveX-style control: the dispatch property Val
 * reads and writes the text box text, and the source interface carries the ValChanged and
 * ChangeText events. Setting Val raises ChangeText, through the text box's TextChanged handler,
 * and then ValChanged. Typing in the box raises ChangeText with the new text, and clicking the
 * button raises it with a fixed message. The designer-generated property setters for TextBox1 and
 * Button1 hook up these handlers.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace _1cppTest
{
	[ComSourceInterfaces(typeof(UserControl1.__UserControl1))]
	[ClassInterface(ClassInterfaceType.None)]
	[Microsoft.VisualBasic.ComClass(UserControl1._ClassId, UserControl1._InterfaceId, UserControl1._EventId)]
	[Guid("1CC884EF-A46B-491b-B865-9A7EB7D6D29D")]
	public partial class UserControl1 : UserControl, UserControl1._UserControl1
	{
		public UserControl1()
		{
			// Subscribing here, before InitializeComponent, is fine because the Paint and
			// ChangeText handlers do not touch child controls until events actually fire.
			Paint += UserControl1_Paint;
			ChangeText += txt1 => UserControl1_ChangeText();
			TextKB = "!!";

			// Этот вызов является обязательным для конструктора.

			InitializeComponent();

			// Добавьте все инициализирующие действия после вызова InitializeComponent().
		}

		/// <summary>
		/// These three constants must match the Guid attributes on the class, _UserControl1 and
		/// __UserControl1, or the COM registration and the interfaces will disagree.
		/// </summary>
		public const string _ClassId = "1CC884EF-A46B-491b-B865-9A7EB7D6D29D";
		public const string _InterfaceId = "3F91531C-8446-4927-BD3E-0F3DB341BA8E";
		public const string _EventId = "0D430CC0-1E1F-4b3f-9069-59203F18425A";
		public string Val
		{
			get
			{
				return TextBox1.Text;
			}

			set
			{
				TextBox1.Text = value;
				// By this point the Text assignment has already raised TextChanged (when the text
				// differs), so ChangeText fires before ValChanged.
				ValChangedEvent?.Invoke();
			}
		}
		public string TextKB;
		public delegate void ValChangedEventHandler();
		public event ValChangedEventHandler ValChanged
		{
			add
			{
				// Lock-free subscription: if another thread swapped the delegate between the read
				// and CompareExchange, the loop retries with the newer value.
				ValChangedEventHandler current = ValChangedEvent;
				while (true)
				{
					ValChangedEventHandler previous = current;
					ValChangedEventHandler updated = (ValChangedEventHandler)Delegate.Combine(previous, value);
					current = System.Threading.Interlocked.CompareExchange(ref ValChangedEvent, updated, previous);
					if (ReferenceEquals(current, previous)) break;
				}
			}

			remove
			{
				ValChangedEventHandler current = ValChangedEvent;
				while (true)
				{
					ValChangedEventHandler previous = current;
					ValChangedEventHandler updated = (ValChangedEventHandler)Delegate.Remove(previous, value);
					current = System.Threading.Interlocked.CompareExchange(ref ValChangedEvent, updated, previous);
					if (ReferenceEquals(current, previous)) break;
				}
			}
		}
		public delegate void ChangeTextEventHandler(string txt1);
		public event ChangeTextEventHandler ChangeText
		{
			add
			{
				ChangeTextEventHandler current = ChangeTextEvent;
				while (true)
				{
					ChangeTextEventHandler previous = current;
					ChangeTextEventHandler updated = (ChangeTextEventHandler)Delegate.Combine(previous, value);
					current = System.Threading.Interlocked.CompareExchange(ref ChangeTextEvent, updated, previous);
					if (ReferenceEquals(current, previous)) break;
				}
			}

			remove
			{
				ChangeTextEventHandler current = ChangeTextEvent;
				while (true)
				{
					ChangeTextEventHandler previous = current;
					ChangeTextEventHandler updated = (ChangeTextEventHandler)Delegate.Remove(previous, value);
					current = System.Threading.Interlocked.CompareExchange(ref ChangeTextEvent, updated, previous);
					if (ReferenceEquals(current, previous)) break;
				}
			}
		}
		[ComRegisterFunction()]
		static void OnRegister(Type T)
		{
			// Runs during COM registration; the empty Control subkey under this CLSID marks the
			// class as a control for COM containers.
			Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\\{" + _ClassId + "}\\Control").Close();
		}

		private ValChangedEventHandler ValChangedEvent;
		private ChangeTextEventHandler ChangeTextEvent;
		[ComVisible(true)]
		[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
		[Guid("0D430CC0-1E1F-4b3f-9069-59203F18425A")]
		public interface __UserControl1
		{
			/// <summary>
			/// The COM event sink uses these DispIds; the method names match the .NET event names.
			/// </summary>
			[DispId(1)]
			void ValChanged();

			[DispId(2)]
			void ChangeText(string txt1);
		}

		[ComVisible(true)]
		[Guid("3F91531C-8446-4927-BD3E-0F3DB341BA8E")]
		public interface _UserControl1
		{
			[DispId(1)]
			string Val
			{
				[DispId(1)]
				get;

				[DispId(1)]
				set;
			}
		}

		private void UserControl1_ChangeText()
		{
		}

		private void UserControl1_Paint(object sender, PaintEventArgs e)
		{
			TextBox1.Refresh();
		}

		private void TextBox1_TextChanged(object sender, EventArgs e)
		{
			// Fires for every text change, including changes made through the Val setter.
			ChangeTextEvent?.Invoke(TextBox1.Text);
		}

		private void Button1_Click(object sender, EventArgs e)
		{
			ChangeTextEvent?.Invoke("AA!!! нажали кнопку на активИхе!!");
		}
	}
}
