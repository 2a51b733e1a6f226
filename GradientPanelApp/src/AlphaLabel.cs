using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace GradientPanelApp
{
	/// <summary> 
	/// Extens the standard label with alpha capabilities and a 
	/// custom paint that allows it to display nicely on top of 
	/// a GradientPanel.
	/// </summary>
	public class AlphaLabel : Label
	{
		private byte alpha = 0;

		public AlphaLabel()
		{
			SetStyle(ControlStyles.UserPaint, true);
			// Opaque stops the default background erase; OnPaint draws its own translucent fill
			// instead.
			SetStyle(ControlStyles.Opaque, true);
			SetStyle(ControlStyles.DoubleBuffer, false);
		}

		protected override CreateParams CreateParams 
		{
			get
			{
				CreateParams cp = base.CreateParams;
				// Adds the transparent extended window style so that siblings and the parent paint
				// before this label, letting the gradient show through.
				cp.ExStyle |= 0x20;
				return cp;
			}
		}

		[
		Category("Appearance"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), 
		DefaultValue(0), 
		Browsable(true)
		]
		public byte Alpha
		{ 
			get { return alpha;  }
			set { alpha = value; InvalidateParent(); }
		}
 
		/// <summary>
		/// The parent is repainted rather than only the label, since a translucent fill over a
		/// stale background would accumulate colour.
		/// </summary>
		private void InvalidateParent()
		{
			if (this.Parent == null)
			{
				this.Invalidate();
			}
			else
			{				
				this.Parent.Invalidate(true);
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			// Alpha 0 leaves the background fully clear and 255 fully covers it with BackColor;
			// for example, 128 lets roughly half of the gradient show.
			Color color = Color.FromArgb(alpha, this.BackColor.R, this.BackColor.G, this.BackColor.B);
			Brush brush = new SolidBrush(color);
			e.Graphics.FillRectangle(brush, this.ClientRectangle);
			brush.Dispose();
			base.OnPaint(e);
		}

		/// <summary>
		/// The base handlers of the back colour, location and text alignment changes are not called,
		/// so their matching changed events are never raised.
		/// </summary>
		protected override void OnSizeChanged(EventArgs e)
		{
			base.OnSizeChanged(e);
			InvalidateParent();
		}

		protected override void OnBackColorChanged(EventArgs e)
		{
			InvalidateParent();
		}

		protected override void OnLocationChanged(EventArgs e)
		{
			InvalidateParent();
		}

		protected override void OnTextAlignChanged(EventArgs e)
		{
			InvalidateParent();
		}

		protected override void OnTextChanged(EventArgs e)
		{
			base.OnTextChanged(e);
			InvalidateParent();
		}

		protected override void InitLayout()
		{
			base.InitLayout();
			InvalidateParent();
		}
	}
}
