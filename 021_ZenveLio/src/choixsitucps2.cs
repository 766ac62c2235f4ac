/*
 * Shows a dialog that lets the user pick a CPS situation from the shared situcps2 table and
 * records that choice. On load, List1 is filled with one line per table entry. OK or a
 * double-click checks the chosen entry with Interface_entree_cps and stops there if it is not
 * valid. A valid choice is saved through accesbd32, stored in structures_publiques_cps.situec2,
 * and the form closes. The pourRemplacant field must be set before the user confirms, because it
 * changes both the validation and the stored value.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Teleservices;

namespace ZenveLio
{
	[DesignerGenerated]
	public class choixsitucps2 : Form
	{
		private IContainer components;

		public ToolTip ToolTip1;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		[AccessedThroughProperty("List1")]
		private ListBox _List1;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		[AccessedThroughProperty("Command2")]
		private Button _Command2;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		[AccessedThroughProperty("Command1")]
		private Button _Command1;

		/// <summary>
		/// Passed to the validity check; when true, Command1_Click stores 101 in situec2 instead of
		/// the list position.
		/// </summary>
		public bool pourRemplacant;

		[DebuggerNonUserCode]
		public choixsitucps2()
		{
			this.Load += new EventHandler(choixsitucps2_Load);
			InitializeComponent();
		}

		[DebuggerNonUserCode]
		protected override void Dispose(bool Disposing)
		{
			if (Disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(Disposing);
		}

		public virtual ListBox List1
		{
			get
			{
				return _List1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Moves the DoubleClick handler from the old list to the new one, so a
				// double-click always confirms on whichever ListBox is current.
				EventHandler handler = new EventHandler(List1_DoubleClick);
				ListBox current = _List1;
				if (current != null)
				{
					current.DoubleClick -= handler;
				}
				_List1 = value;
				current = _List1;
				if (current != null)
				{
					current.DoubleClick += handler;
				}
			}
		}

		public virtual Button Command2
		{
			get
			{
				return _Command2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler handler = new EventHandler(Command2_Click);
				Button current = _Command2;
				if (current != null)
				{
					current.Click -= handler;
				}
				_Command2 = value;
				current = _Command2;
				if (current != null)
				{
					current.Click += handler;
				}
			}
		}

		public virtual Button Command1
		{
			get
			{
				return _Command1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler handler = new EventHandler(Command1_Click);
				Button current = _Command1;
				if (current != null)
				{
					current.Click -= handler;
				}
				_Command1 = value;
				current = _Command1;
				if (current != null)
				{
					current.Click += handler;
				}
			}
		}

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(choixsitucps2));
			ToolTip1 = new ToolTip(components);
			List1 = new ListBox();
			Command2 = new Button();
			Command1 = new Button();
			this.SuspendLayout();
			List1.BackColor = SystemColors.Window;
			List1.Cursor = Cursors.Default;
			List1.ForeColor = SystemColors.WindowText;
			List1.Location = new Point(8, 8);
			List1.Name = "List1";
			List1.RightToLeft = RightToLeft.No;
			List1.Size = new Size(297, 95);
			List1.TabIndex = 0;
			Command2.BackColor = SystemColors.Control;
			Command2.Cursor = Cursors.Default;
			Command2.DialogResult = DialogResult.Cancel;
			Command2.ForeColor = SystemColors.ControlText;
			Command2.Location = new Point(213, 109);
			Command2.Name = "Command2";
			Command2.RightToLeft = RightToLeft.No;
			Command2.Size = new Size(92, 25);
			Command2.TabIndex = 2;
			Command2.Text = "&Annuler";
			Command2.UseVisualStyleBackColor = true;
			Command1.BackColor = SystemColors.Control;
			Command1.Cursor = Cursors.Default;
			Command1.ForeColor = SystemColors.ControlText;
			Command1.Location = new Point(115, 109);
			Command1.Name = "Command1";
			Command1.RightToLeft = RightToLeft.No;
			Command1.Size = new Size(92, 25);
			Command1.TabIndex = 1;
			Command1.Text = "&OK";
			Command1.UseVisualStyleBackColor = true;
			this.AcceptButton = Command1;
			this.AutoScaleDimensions = new SizeF(6f, 13f);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = SystemColors.Control;
			this.CancelButton = Command2;
			this.ClientSize = new Size(311, 138);
			this.Controls.Add(List1);
			this.Controls.Add(Command2);
			this.Controls.Add(Command1);
			this.Cursor = Cursors.Default;
			this.FormBorderStyle = FormBorderStyle.FixedSingle;
			this.Icon = (Icon)componentResourceManager.GetObject("$this.Icon");
			this.Location = new Point(206, 251);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "choixsitucps2";
			this.RightToLeft = RightToLeft.No;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Situations CPS";
			this.ResumeLayout(false);
		}

		private void Command1_Click(object eventSender, EventArgs eventArgs)
		{
			// Entry numbers are 1-based while list indexes are 0-based, so index 2 is checked as
			// entry 3. An invalid entry returns here and leaves the dialog open.
			int num = Interface_entree_cps.estSpecialiteSituation2Valide(Conversions.ToShort(unchecked((object)(checked(List1.SelectedIndex + 1)))), pourRemplacant) ? 1 : 0;
			if (num == 0)
			{
				return;
			}
			// Runs the loop body for num3 from 2 to 5001, which gives 5000 Application.DoEvents
			// calls before the save.
			int num2 = 1;
			short num3;
			do
			{
				Application.DoEvents();
				num3 = (short)unchecked((int)(checked((short)(num2 + 1))));
				num2 = num3;
			}
			while (num3 <= 5000);
			accesbd32.enregcps2(structures_publiques_cps.situec);
			// Set after the enregcps2 call. Index 2 gives 3, and with pourRemplacant set the value
			// is always 100 + 1 = 101.
			structures_publiques_cps.situec2 = (short)checked((int)(checked((short)((!pourRemplacant) ? List1.SelectedIndex : 100)) + 1));
			this.Close();
		}

		private void Command2_Click(object eventSender, EventArgs eventArgs)
		{
			this.Close();
		}

		private void Command3_Click()
		{
			this.Close();
			structures_publiques_librairie.ecccps = 0;
			structures_publiques_cps.situec = 0;
		}

		private void choixsitucps2_Load(object eventSender, EventArgs eventArgs)
		{
			// Caps the count at 10, so the list shows at most entries 1 to 9.
			if (structures_publiques_cps.indbcps == 11)
			{
				structures_publiques_cps.indbcps = 10;
			}
			object obj = null;
			// Loops over entries 1 to indbcps - 1. For example, indbcps = 4 adds entries 1, 2 and
			// 3 at list indexes 0 to 2.
			object toValue = (object)checked(structures_publiques_cps.indbcps - 1);
			object obj2 = default(object);
			if (ObjectFlowControl.ForLoopControl.ForLoopInitObj(obj, (object)1, toValue, (object)1, ref obj2, ref obj))
			{
				do
				{
					// Each line joins fields 5, 12 and 8 of the entry, field 5 of the shared
					// bloc1cps2 record, and field 15 of the entry.
					List1.Items.Add((object)("" + structures_publiques_cps.situcps2[Conversions.ToInteger(obj)].get_Fields(5) + " " + structures_publiques_cps.situcps2[Conversions.ToInteger(obj)].get_Fields(12) + " " + structures_publiques_cps.situcps2[Conversions.ToInteger(obj)].get_Fields(8) + " " + structures_publiques_cps.bloc1cps2.get_Fields(5) + " " + structures_publiques_cps.situcps2[Conversions.ToInteger(obj)].get_Fields(15)));
				}
				while (ObjectFlowControl.ForLoopControl.ForNextCheckObj(obj, obj2, ref obj));
			}
			// Assumes indbcps is at least 2, so that the list holds an item at index 0 to
			// preselect.
			List1.SelectedIndex = 0;
		}

		private void List1_DoubleClick(object eventSender, EventArgs eventArgs)
		{
			// A double-click follows the same path as OK, including validation and saving.
			Command1_Click(Command1, new EventArgs());
		}
	}
}
