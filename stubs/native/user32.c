/* Stand-in for user32.dll under Mono: the window calls the agent desktop declares, answered plainly.
 * Mono's Windows Forms draws its own windows, so these calls change nothing and report success. */
int SetForegroundWindow(void *hwnd) { return 1; }

/* Declare Auto SetWindowText (frmACDAgent) and SetWindowTextA (frmSplash); Mono may look up either spelling */
int SetWindowText(void *hwnd, const void *text) { return 1; }
int SetWindowTextA(void *hwnd, const char *text) { return 1; }
int SetWindowTextW(void *hwnd, const void *text) { return 1; }

/* Win32API.PostMessage (ModMain, frmACDAgent.22): the message is accepted and dropped */
int PostMessage(void *hwnd, unsigned int msg, long wparam, long lparam) { return 1; }
int PostMessageA(void *hwnd, unsigned int msg, long wparam, long lparam) { return 1; }
int PostMessageW(void *hwnd, unsigned int msg, long wparam, long lparam) { return 1; }
