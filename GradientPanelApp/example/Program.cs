/*
 * Builds a 400×260 window filled by a gradient panel at a 45 degree angle, with a half-transparent
 * label placed on the panel, then runs the message loop until the window closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using GradientPanelApp;

// A form filled by a GradientPanel with a half-transparent AlphaLabel on it.
static class Program
{
	[STAThread]
	static void Main()
	{
		Form form = new Form { Text = "GradientPanel example", ClientSize = new Size(400, 260) };
		GradientPanel panel = new GradientPanel { Dock = DockStyle.Fill, ForeColor = Color.Navy, BackColor = Color.Gold, GradientAngle = 45 };
		AlphaLabel label = new AlphaLabel { Text = "AlphaLabel at alpha 128", Alpha = 128, BackColor = Color.White, ForeColor = Color.Black, Location = new Point(60, 100), Size = new Size(280, 40), TextAlign = ContentAlignment.MiddleCenter };
		// The label goes into the panel's controls rather than the form's, so it sits on top of
		// the gradient and blends over it.
		panel.Controls.Add(label);
		form.Controls.Add(panel);
		Application.Run(form);
	}
}
