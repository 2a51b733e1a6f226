/*
 * Draws both controls into bitmaps by calling their protected paint methods through nested
 * subclasses, then checks the pixel colours within a tolerance. The tests cover the gradient's
 * direction, its colours and size changes, the label's alpha blending, and the label auto-sizing
 * to new text.
 */
using System.Drawing;
using System.Windows.Forms;
using GradientPanelApp;
using Xunit;

public class ControlPaintTests
{
	/// <summary>
	/// Draws only the background into a bitmap the size of the client area, so the pixels in column
	/// 0 and in column Width-1 are the gradient's two edges.
	/// </summary>
	class Panel : GradientPanel
	{
		public Bitmap Render()
		{
			Bitmap bmp = new Bitmap(ClientSize.Width, ClientSize.Height);
			using (Graphics g = Graphics.FromImage(bmp))
				OnPaintBackground(new PaintEventArgs(g, ClientRectangle));
			return bmp;
		}
	}

	/// <summary>
	/// Paints onto a bitmap the caller prepared, so the label's output lands over whatever the test
	/// drew there first.
	/// </summary>
	class Label : AlphaLabel
	{
		public void Render(Bitmap bmp)
		{
			using (Graphics g = Graphics.FromImage(bmp))
				OnPaint(new PaintEventArgs(g, ClientRectangle));
		}
	}

	/// <summary>
	/// Alpha is ignored here, and the tolerance absorbs the interpolation that keeps edge pixels
	/// short of the exact end colours.
	/// </summary>
	static void Near(Color expected, Color actual, int tolerance = 12)
	{
		Assert.True(System.Math.Abs(expected.R - actual.R) <= tolerance && System.Math.Abs(expected.G - actual.G) <= tolerance
			&& System.Math.Abs(expected.B - actual.B) <= tolerance, $"expected {expected}, got {actual}");
	}

	[Fact]
	public void GradientPanelPaintsForeColorToBackColorAtItsAngleAndFollowsChanges()
	{
		Panel panel = new Panel { Size = new Size(200, 100), ForeColor = Color.Red, BackColor = Color.Blue };
		Bitmap bmp = panel.Render();
		// With GradientAngle unset, the gradient runs from ForeColor at the left to BackColor at
		// the right.
		Near(Color.Red, bmp.GetPixel(0, 50));
		Near(Color.Blue, bmp.GetPixel(199, 50));

		panel.GradientAngle = 90;
		bmp = panel.Render();
		Near(Color.Red, bmp.GetPixel(100, 0));
		Near(Color.Blue, bmp.GetPixel(100, 99));

		panel.ForeColor = Color.Lime;
		panel.BackColor = Color.Black;
		bmp = panel.Render();
		Near(Color.Lime, bmp.GetPixel(100, 0));
		Near(Color.Black, bmp.GetPixel(100, 99));

		panel.Size = new Size(200, 300);
		bmp = panel.Render();
		Near(Color.Lime, bmp.GetPixel(100, 0));
		Near(Color.Black, bmp.GetPixel(100, 299));
		// After the resize the gradient must span the new height, so the middle row is about
		// halfway between Lime (0,255,0) and Black, which gives (0,128,0).
		Near(Color.FromArgb(0, 128, 0), bmp.GetPixel(100, 150), 16);
	}

	[Fact]
	public void AlphaLabelBlendsBackColorAtAlphaOverWhatLiesBeneath()
	{
		Label label = new Label { Size = new Size(80, 30), BackColor = Color.White, Alpha = 128 };
		Bitmap bmp = new Bitmap(80, 30);
		using (Graphics g = Graphics.FromImage(bmp))
			g.Clear(Color.Red);
		label.Render(bmp);
		// White at alpha 128 over red keeps R at 255 and raises G and B to about 255*128/255 =
		// 128.
		Near(Color.FromArgb(255, 128, 128), bmp.GetPixel(40, 15), 3);

		label.Alpha = 0;
		using (Graphics g = Graphics.FromImage(bmp))
			g.Clear(Color.Red);
		label.Render(bmp);
		// Alpha 0 must leave the red untouched, so no tolerance is allowed.
		Near(Color.Red, bmp.GetPixel(40, 15), 0);
	}

	[Fact]
	public void AlphaLabelResizesToNewTextAndRaisesTextAndSizeChanged()
	{
		Control parent = new Control { Size = new Size(200, 100) };
		Label label = new Label { AutoSize = true, Text = "a" };
		parent.Controls.Add(label);
		int changes = 0, resizes = 0;
		label.TextChanged += (sender, e) => changes++;
		label.SizeChanged += (sender, e) => resizes++;
		int width = label.Width;
		// A single text change must raise exactly one TextChanged and one SizeChanged event, and
		// the auto-sized label must grow wider.
		label.Text = "a much longer text";
		Assert.Equal(1, changes);
		Assert.Equal(1, resizes);
		Assert.True(label.Width > width, $"width stayed {label.Width}");
	}
}
