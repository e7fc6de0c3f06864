// STAND-IN for the Windows programs the suite starts and never reads back: the on-screen keyboard
// (c:\Windows\System32\Osk.exe, FreeVK.exe) and Notepad (notepad.exe in the install folder, which the
// kiosk and the invoice forms open their result files with). There is no keyboard or editor to show
// here: it exits at once. tools/install.sh puts it where the calls look, under each of those names.
static class Osk
{
    static int Main() { return 0; }
}
