/*
 * Filters typed characters to digits, control characters and a single decimal point, and lets the
 * keyboard move focus: Enter or Down sends Tab forward, while Up or Escape sends Shift+Tab back.
 */
using System;
using System.Windows.Forms;

namespace ControlTextBoxDecimal
{ 
public class clase_TextBoxDecimal : System.Windows.Forms.TextBox
    {

        public clase_TextBoxDecimal() : base ()
        {
        }
 

        protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e)
        {
            System.Windows.Forms.Keys d = System.Windows.Forms.Keys.Enter;
            System.Windows.Forms.Keys d2 = System.Windows.Forms.Keys.Down;

            // Enter or Down queues a Tab keystroke so focus moves to the next control, and the
            // base handler still runs.
            if ((e.KeyCode == d) | (e.KeyCode == d2))
                SendKeys.Send("{TAB}");

            base.OnKeyDown(e);
        }

        protected override void OnKeyUp(System.Windows.Forms.KeyEventArgs e)
        {

            System.Windows.Forms.Keys d = System.Windows.Forms.Keys.Up;
            System.Windows.Forms.Keys d2 = System.Windows.Forms.Keys.Escape;

            // On key release, Up or Escape queues Shift+Tab so focus moves to the previous
            // control.
            if ((e.KeyCode == d) | (e.KeyCode == d2))
                SendKeys.Send("+{TAB}");

            base.OnKeyUp(e);
        }
 

        protected override void OnKeyPress(System.Windows.Forms.KeyPressEventArgs e)
        {
                   
           // Enter, Tab and Escape are marked handled, so the TextBox does not process them as
           // text.
           if (e.KeyChar == Convert.ToChar(Keys.Enter) |   e.KeyChar == Convert.ToChar(Keys.Tab) | e.KeyChar == Convert.ToChar(Keys.Escape)  )
            {
                e.Handled = true;
            } else
               
            if (char.IsNumber(e.KeyChar) | char.IsControl(e.KeyChar))

                {
                    base.OnKeyPress(e);
                }
                else
                {

                    // A point is let through only while the text has none, so "12" can become
                    // "12." but a second point in "12.5" is rejected.
                    if (e.KeyChar == '.')

                        if (this.Text.LastIndexOf(".") == -1)
                            base.OnKeyPress(e);
                        else
                            e.Handled = true;

                    else

                        e.Handled = true;

                }



        }

       
    }

}
