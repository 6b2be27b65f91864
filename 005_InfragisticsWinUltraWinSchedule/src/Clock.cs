using System;
using System.Drawing;

using Infragistics.Win;

namespace Infragistics.Win.UltraWinSchedule
{
	#region Clock
	internal class Clock
	{
		#region Private Members

		private const int DEFAULT_SIZE = 16;

		#region ColorsConstant
		static private Color color_am_face = SystemColors.Window;
		static private Color color_am_hands = SystemColors.WindowText;
		static private Color color_am_face_selected = SystemColors.Highlight;
		static private Color color_am_hands_selected = SystemColors.HighlightText;
		#endregion //ColorsConstant

		#endregion //Private Members
		
		#region Methods

		#region Overload

		/// <summary>
		/// Returns a clock image matching the specified time.
		/// </summary>
		/// <param name="time">The time to create the clock image for.</param>
		/// <param name="appearance">The appearance specifying the colors for the clock faces.</param>
		public static Image GetClockImage( DateTime time, AppearanceData appearance )
		{
			Color colorAmFace = color_am_face;
			Color colorAmHands = color_am_hands;

			// Only colours set on the appearance replace the defaults.
			if ( appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
				colorAmFace = appearance.BackColor;

			if ( appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
				colorAmHands = appearance.ForeColor;

			return Clock.GetClockImage( time, colorAmFace, colorAmHands );
		}

		/// <summary>
		/// Returns a clock image matching the specified time.
		/// </summary>
		/// <param name="time">The time to create the clock image for.</param>
		public static Image GetClockImage( DateTime time )
		{
			return Clock.GetClockImage( time, Clock.DEFAULT_SIZE, Clock.color_am_face, Clock.color_am_hands );
		}

		/// <summary>
		/// Returns a clock image matching the specified time.
		/// </summary>
		/// <param name="time">The time to create the clock image for.</param>
		/// <param name="selected">Indicates if the image should be the selected image.</param>
		public static Image GetClockImage( DateTime time, bool selected)
		{
			return Clock.GetClockImage( time, Clock.DEFAULT_SIZE, selected ); 
		}

		/// <summary>
		/// Returns a clock image matching the specified time.
		/// </summary>
		/// <param name="time">The time to create the clock image for.</param>
		/// <param name="colorAmFace">The color of the face in the AM.</param>
		/// <param name="colorAmHands">The color of the hands in the AM.</param>
		public static Image GetClockImage( DateTime time, Color colorAmFace, Color colorAmHands )
		{
			return Clock.GetClockImage( time, Clock.DEFAULT_SIZE, colorAmFace, colorAmHands );
		}

		
		/// <summary>
		/// Returns a clock image matching the specified time.
		/// </summary>
		/// <param name="time">The time to create the clock image for.</param>
		/// <param name="size">The size of the clock.</param>
		/// <param name="selected">Indicates if the image should be the selected image.</param>
		public static Image GetClockImage( DateTime time, int size, bool selected)
		{
			if (!selected)
				return Clock.GetClockImage( time, size, Clock.color_am_face, Clock.color_am_hands ); 
			else
				return Clock.GetClockImage( time, size, Clock.color_am_face_selected, Clock.color_am_hands_selected); 
		}


        /// <summary>
        /// Returns a clock image matching the specified time.
        /// </summary>
        /// <param name="time">The time to create the clock image for.</param>
        /// <param name="size">The size of the clock.</param>
        /// <param name="colorAmFace">The color of the face in the AM.</param>
        /// <param name="colorAmHands">The color of the hands in the AM.</param>
		public static Image GetClockImage( DateTime time, int size, Color colorAmFace, Color colorAmHands )
		{
			// Integer division truncates first: sizes 16 to 31 give scale 1 and 32 to 47 give 2,
			// so tick lines rather than dots need a size of at least 32.
			double scale = Math.Max( (size / Clock.DEFAULT_SIZE), 1 );

			Bitmap img = new Bitmap(size,size);
			SolidBrush hoursBrush = null;
			Pen penHands = null;
			Graphics gr = Graphics.FromImage(img);
			// Worked values: size 16 gives 8 - 0.5 = 7.5 and size 15 gives 7.5, so both draw a
			// 15-pixel circle.
			double xsize = size / 2.0 - (((size + 1) % 2) / 2.0);  // when size is even and even size brush covers 1 more pixel on the left top(0, 0) than on down and right
			// From noon on, the face and hand colours swap, so afternoon clocks look inverted.
			if (time.Hour < 12)
			{ 
				hoursBrush = Utilities.CreateSolidBrush(colorAmFace);
				penHands = Utilities.CreatePen(colorAmHands);
			}
			else
			{
				hoursBrush = Utilities.CreateSolidBrush(colorAmHands);
				penHands = Utilities.CreatePen(colorAmFace);
			}

			gr.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality;
			gr.FillEllipse(hoursBrush, 0, 0, (int)(xsize * 2), (int)(xsize * 2) );

            Pen outlinePen = Utilities.CreatePen(colorAmHands, 1);
            gr.DrawEllipse(outlinePen, 0, 0, (int)(xsize * 2), (int)(xsize * 2));
            outlinePen.Dispose();

			int xmid, ymid;
			xmid = ymid = (int)(xsize );
			// Shrinking the radius by one keeps ticks and hands inside the outline.
			xsize--;
			int dx, dy;
			double t;
			int dxu, dyu;
			for (int hr = 1; hr <= 12; hr++)
			{
				// t counts half-turns from twelve o'clock. Hour 3 gives 0.5π, so sine 1 points
				// right, and y is subtracted because screen y grows downward.
				t = hr / 6.0;
				dx = (int) (xsize * System.Math.Sin(t * System.Math.PI));
				dy = (int) (xsize * System.Math.Cos(t * System.Math.PI));

				if (scale > 1.5)
				{
					// Each tick runs inward from the rim by scale pixels.
					dxu = (int) ((xsize - scale) * System.Math.Sin(t * System.Math.PI));
					dyu = (int) ((xsize - scale) * System.Math.Cos(t * System.Math.PI));				
					gr.DrawLine(penHands, xmid + dxu, ymid - dyu, xmid + dx, ymid - dy);
				}
				else img.SetPixel(xmid + dx, ymid - dy, penHands.Color);
			}

			t = time.Minute / 30.0;
			// On small clocks the hands start one pixel lower and further right than the tick
			// centre.
			if (scale < 1.5)
				xmid = ymid = ymid + 1;

			dx = (int) (xsize * System.Math.Sin(t * System.Math.PI));
			dy = (int) (xsize * System.Math.Cos(t * System.Math.PI));
			gr.DrawLine(penHands, xmid, ymid, xmid + dx, ymid - dy);

			// Hour is not reduced modulo 12; 15 gives 2.5π, the same angle as 3. Minutes do not
			// move the hour hand.
			t = time.Hour / 6.0;
			dx = (int) (xsize * 0.7 * System.Math.Sin(t * System.Math.PI));
			dy = (int) (xsize * 0.7 * System.Math.Cos(t * System.Math.PI));
			gr.DrawLine(penHands, xmid, ymid, xmid + dx, ymid - dy);

			gr.Dispose();
			hoursBrush.Dispose();
			penHands.Dispose();

			// The caller owns the returned bitmap and must dispose it.
			return img;
		}
		
		#endregion Overload

		#endregion Methods
	}
	#endregion //Clock
}
