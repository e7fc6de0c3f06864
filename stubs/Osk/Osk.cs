// STAND-IN for the Windows programs the suite starts and never reads back: the on-screen keyboard
// (c:\Windows\System32\Osk.exe, FreeVK.exe), Notepad (notepad.exe in the install folder and in the
// utilities folder, which the kiosk and the invoice forms open their result files with) and the suite's
// utilities the menus start (Calc.exe, the calculator; SieCxi.exe, the connection check). There is no
// keyboard, editor or utility to show here: it exits at once. tools/install.sh and tools/programfiles.sh
// put it where the calls look, under each of those names.
static class Osk
{
    static int Main() { return 0; }
}
