/*
 * A ComboBox that drops typed characters listed in ForbiddenString and paints its own items with a
 * configurable selection color. It also owns a ToolTip that shows its hint text.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace ControlLibrary
{
	/// <summary>
	///  可禁止输入指定字符的下拉框
	/// </summary>
	public class LimitCombo : ComboBox
	{
		private readonly ToolTip Tip = new ToolTip();
		private string TipText = "";

		public LimitCombo()
		{
			SelectItemColor = SystemColors.Highlight;
			// OwnerDrawFixed is what makes Windows Forms call the OnDrawItem override below.
			DrawMode = DrawMode.OwnerDrawFixed;
		}

		public LimitCombo(IContainer container) : this()
		{
			container.Add(this);
		}

		/// <summary>
		/// 禁止键入的字符，Nothing 则不限制；代码设置的文本不受限制
		/// </summary>
		public List<char> ForbiddenString { get; set; }

		/// <summary>
		/// 下拉列表中选中项的背景色
		/// </summary>
		public Color SelectItemColor { get; set; }

		/// <summary>
		/// 下拉框的提示文本
		/// </summary>
		public string ToolTipText
		{
			get { return TipText; }
			set
			{
				TipText = value;
				Tip.SetToolTip(this, value);
			}
		}

		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			if (ForbiddenString != null && ForbiddenString.Contains(e.KeyChar))
			{
				// Setting Handled keeps the character out of the text; the base call still runs,
				// so KeyPress subscribers see Handled already true.
				e.Handled = true;
			}
			base.OnKeyPress(e);
		}

		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			bool Selected = (e.State & DrawItemState.Selected) != 0;
			using (var Back = new SolidBrush(Selected ? SelectItemColor : BackColor))
			{
				// The background is filled even when Index is -1, so an empty slot is still
				// painted; text is drawn only for a real item.
				e.Graphics.FillRectangle(Back, e.Bounds);
			}
			if (e.Index >= 0)
			{
				// NoPrefix shows '&' as written instead of turning it into a mnemonic underline.
				TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), Font, e.Bounds,
					Selected ? SystemColors.HighlightText : ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.NoPrefix);
			}
			base.OnDrawItem(e);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				// The ToolTip belongs to this box alone, so it is released together with it.
				Tip.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
