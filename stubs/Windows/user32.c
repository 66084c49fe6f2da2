/* Stand-in for Windows' user32 library (not Windows): the calls that the add-ins make through
   Declare/DllImport, for Mono on Linux, where no Win32 window exists. Mono loads it as
   libuser32.so from the program's folder. */

/* The foreground Win32 window: there is none. */
int GetForegroundWindow(void) { return 0; }

/* Gives the keyboard focus to a Win32 window: there is none, so no window had it before. */
void *SetFocus(void *window) { return 0; }
