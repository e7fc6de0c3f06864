using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Xunit;

namespace Controls.Tests
{
    /// <summary>
    /// Key rules of the suite's TextBox controls (005-008), driven through their own OnKeyDown,
    /// OnKeyUp and OnKeyPress on a real form under Xvfb.
    /// </summary>
    public class ControlsTests
    {
        [DllImport("libX11")] static extern int XSetInputFocus(IntPtr display, IntPtr window, int revertTo, IntPtr time);
        [DllImport("libX11")] static extern int XFlush(IntPtr display);

        static readonly MethodInfo onKeyDown = typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance);
        static readonly MethodInfo onKeyUp = typeof(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic | BindingFlags.Instance);
        static readonly MethodInfo onKeyPress = typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance);

        /// <summary>
        /// Puts the control between two plain boxes on a running form and, for each key, focuses
        /// it, hands the key to its OnKeyDown (down) or OnKeyUp (up) and, once the form has
        /// processed what the control sent, records which box holds the focus ("antes", "caja",
        /// "despues") and whether the control still raised its KeyDown/KeyUp event.
        /// </summary>
        static List<string> Mover(TextBox caja, bool subir, params Keys[] teclas)
        {
            var f = new Form();
            var antes = new TextBox { Name = "antes", TabIndex = 0 };
            caja.Name = "caja"; caja.TabIndex = 1; caja.Top = 30;
            var despues = new TextBox { Name = "despues", TabIndex = 2, Top = 60 };
            f.Controls.AddRange(new Control[] { antes, caja, despues });
            var eventos = new List<Keys>();
            caja.KeyDown += (s, e) => eventos.Add(e.KeyCode);
            caja.KeyUp += (s, e) => eventos.Add(e.KeyCode);
            var resultado = new List<string>();
            var pasos = new Queue<Action>();
            pasos.Enqueue(() =>
            {
                // No window manager runs under Xvfb: give the form the X input focus, as one would.
                var x11 = Type.GetType("System.Windows.Forms.XplatUIX11, System.Windows.Forms");
                var display = (IntPtr)x11.GetField("DisplayHandle", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
                XSetInputFocus(display, f.Handle, 2, IntPtr.Zero);
                XFlush(display);
            });
            foreach (var tecla in teclas)
            {
                var k = tecla;
                pasos.Enqueue(() => { caja.Focus(); eventos.Clear(); });
                pasos.Enqueue(() => (subir ? onKeyUp : onKeyDown).Invoke(caja, new object[] { new KeyEventArgs(k) }));
                pasos.Enqueue(() => { });
                pasos.Enqueue(() =>
                {
                    string donde = antes.Focused ? "antes" : caja.Focused ? "caja" : despues.Focused ? "despues" : "ninguno";
                    resultado.Add(k + ":" + donde + (eventos.Contains(k) ? "" : ":sin evento"));
                });
            }
            pasos.Enqueue(() => f.Close());
            using (var reloj = new Timer { Interval = 40 })
            {
                reloj.Tick += (s, e) => { if (pasos.Count > 0) pasos.Dequeue()(); };
                f.Shown += (s, e) => reloj.Start();
                Application.Run(f);
            }
            return resultado;
        }

        /// <summary>Hands ch to the control's OnKeyPress: "pasa" when it is let through to the text
        /// (KeyPress raised and not handled), "fuera" when it is kept out.</summary>
        static string Pulsar(TextBox caja, char ch)
        {
            bool evento = false;
            KeyPressEventHandler h = (s, e) => evento = true;
            caja.KeyPress += h;
            var args = new KeyPressEventArgs(ch);
            onKeyPress.Invoke(caja, new object[] { args });
            caja.KeyPress -= h;
            if (!args.Handled && evento) return "pasa";
            if (args.Handled && !evento) return "fuera";
            return "handled=" + args.Handled + " evento=" + evento;
        }

        static string Pulsar(TextBox caja, string texto)
        {
            var r = new List<string>();
            foreach (char ch in texto) r.Add(Pulsar(caja, ch));
            return string.Join(",", r);
        }

        [Fact]
        public void EnterYAbajo_PasanAlSiguiente_ArribaYEscape_AlAnterior()
        {
            foreach (var nuevo in new Func<TextBox>[] {
                () => new ControlTextBoxDecimal.clase_TextBoxDecimal(),
                () => new ControlTextBoxString.clase_TextBoxString(),
                () => new ControlTextBoxEntero.clase_TextBoxEntero() })
            {
                Assert.Equal(new[] { "Enter:despues", "Down:despues" }, Mover(nuevo(), false, Keys.Enter, Keys.Down));
                Assert.Equal(new[] { "Up:antes", "Escape:antes" }, Mover(nuevo(), true, Keys.Up, Keys.Escape));
            }
        }

        [Fact]
        public void StringNup_EnterYAbajo_PasanAlSiguiente_ArribaYEscape_QuedanParaElFormulario()
        {
            Assert.Equal(new[] { "Enter:despues", "Down:despues" },
                Mover(new ControlTextBoxStringNup.clase_TextBoxStringNup(), false, Keys.Enter, Keys.Down));
            Assert.Equal(new[] { "Up:caja", "Escape:caja" },
                Mover(new ControlTextBoxStringNup.clase_TextBoxStringNup(), true, Keys.Up, Keys.Escape));
        }

        [Fact]
        public void EnterTabYEscape_QuedanFueraDelTexto_SinKeyPress()
        {
            foreach (TextBox caja in new TextBox[] {
                new ControlTextBoxDecimal.clase_TextBoxDecimal(), new ControlTextBoxString.clase_TextBoxString(),
                new ControlTextBoxStringNup.clase_TextBoxStringNup(), new ControlTextBoxEntero.clase_TextBoxEntero() })
                Assert.Equal("fuera,fuera,fuera", Pulsar(caja, "\r\t\u001b"));
        }

        [Fact]
        public void Decimal_DigitosYUnSoloPunto()
        {
            var caja = new ControlTextBoxDecimal.clase_TextBoxDecimal();
            // digits and backspace pass; letters, '-', ',' and space are kept out
            Assert.Equal("pasa,pasa,pasa,fuera,fuera,fuera,fuera", Pulsar(caja, "09\bA-, "));
            Assert.Equal("pasa", Pulsar(caja, '.'));
            caja.Text = "12.5";
            Assert.Equal("fuera", Pulsar(caja, '.'));
        }

        [Fact]
        public void Entero_SoloDigitos()
        {
            var caja = new ControlTextBoxEntero.clase_TextBoxEntero();
            Assert.Equal("pasa,pasa,pasa,fuera,fuera,fuera,fuera", Pulsar(caja, "09\b.-A "));
        }

        [Fact]
        public void String_Y_StringNup_DejanPasarCualquierTexto()
        {
            foreach (TextBox caja in new TextBox[] {
                new ControlTextBoxString.clase_TextBoxString(), new ControlTextBoxStringNup.clase_TextBoxStringNup() })
                Assert.Equal("pasa,pasa,pasa,pasa,pasa,pasa,pasa,pasa", Pulsar(caja, "aZ9.-, ñ"));
        }
    }
}
