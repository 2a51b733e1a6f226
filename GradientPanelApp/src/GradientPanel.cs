/*
 * Paints the panel background with a linear gradient from ForeColor to BackColor at GradientAngle
 * degrees. A single cached brush, sized to the client area, is shared with painting. It is rebuilt
 * when the angle, either colour or the size changes, and when the control is created. Each rebuild
 * disposes the old brush.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.ComponentModel;

namespace GradientPanelApp
{
	public class GradientPanel : Panel
	{
		private float gradientAngle = 0;
		/// <summary>
		/// Plain Control-coloured fill, used until the first gradient brush is built.
		/// </summary>
		private Brush brush = new SolidBrush(SystemColors.Control);

		public GradientPanel()
		{
		}

		[
		Browsable(true),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		DefaultValue(0), Category("Appearance")
		]
		public float GradientAngle
		{ 
			get { return gradientAngle;  }
			set { gradientAngle = value; CreateBrush(); }
		}

		public override Color ForeColor
		{ 
			get { return base.ForeColor;  }
			set { base.ForeColor = value; CreateBrush(); }
		}

		public override Color BackColor
		{ 
			get { return base.BackColor;  }
			set { base.BackColor = value; CreateBrush(); }
		}

		private void CreateBrush()
		{
			if (brush != null)
			{
				brush.Dispose(); 
			}
			// LinearGradientBrush cannot take an empty rectangle, so no gradient is built until
			// the panel has area.
			if (this.ClientRectangle.Width == 0 || this.ClientRectangle.Height == 0)
			{
				return;
			}
			// The gradient is fitted to the current client rectangle, so it must be rebuilt on
			// every resize.
			brush = new LinearGradientBrush(this.ClientRectangle, ForeColor, BackColor, gradientAngle, true);
			// Passing true also repaints child controls drawn over the gradient.
			this.Invalidate(true);
		}

		protected override void OnCreateControl()
		{
			CreateBrush();
			base.OnCreateControl();
		}

		protected override void OnPaintBackground(PaintEventArgs pevent)
		{
			base.OnPaintBackground(pevent);
			if (this.ClientRectangle.Width == 0 || this.ClientRectangle.Height == 0)
			{
				return;
			}
			// The base call has already filled BackColor, and this fill covers it completely.
			pevent.Graphics.FillRectangle(brush, this.ClientRectangle);
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			if (this.ClientRectangle.Width == 0 || this.ClientRectangle.Height == 0)
			{
				return;
			}
			CreateBrush();
		}

		protected override void OnBackColorChanged(EventArgs e)
		{
			base.OnBackColorChanged(e);
			CreateBrush();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && brush != null)
			{
				brush.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
