using System;
using System.Windows.Forms;

namespace ControlTextBoxStringNup
{ 
/// <summary>
/// TextBox for text input with no Up move: every character is accepted; Enter, Tab and Escape
/// are kept out of the text. Enter/Down move focus by sending Tab; Up and Escape send nothing and
/// are left to the form's own KeyUp handler.
/// </summary>
public class clase_TextBoxStringNup : System.Windows.Forms.TextBox
    {

        public clase_TextBoxStringNup() : base ()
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
