using System;
using System.Windows.Forms;

namespace ControlTextBoxString
{ 
/// <summary>
/// TextBox for text input: every character is accepted; Enter, Tab and Escape are kept out of the
/// text. Enter/Down and Up/Escape move focus by sending Tab or Shift+Tab.
/// </summary>
public class clase_TextBoxString : System.Windows.Forms.TextBox
    {

        public clase_TextBoxString() : base ()
        {
        }
 

        protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e)
        {
            System.Windows.Forms.Keys d = System.Windows.Forms.Keys.Enter;
            System.Windows.Forms.Keys d2 = System.Windows.Forms.Keys.Down;

            if ((e.KeyCode == d) | (e.KeyCode == d2))
                SendKeys.Send("{TAB}");

            base.OnKeyDown(e);
        }

        protected override void OnKeyUp(System.Windows.Forms.KeyEventArgs e)
        {

            System.Windows.Forms.Keys d = System.Windows.Forms.Keys.Up;
            System.Windows.Forms.Keys d2 = System.Windows.Forms.Keys.Escape;

            if ((e.KeyCode == d) | (e.KeyCode == d2))
                SendKeys.Send("+{TAB}");

            base.OnKeyUp(e);
        }
 

        protected override void OnKeyPress(System.Windows.Forms.KeyPressEventArgs e)
        {
                   
           // Enter, Tab and Escape are marked handled: kept out of the text and no beep.
           if (e.KeyChar == Convert.ToChar(Keys.Enter) |   e.KeyChar == Convert.ToChar(Keys.Tab) | e.KeyChar == Convert.ToChar(Keys.Escape)  )
            {
                e.Handled = true;
            } else
                base.OnKeyPress(e);

        }

       
    }

}
