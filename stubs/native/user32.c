/* Stand-in for user32.dll under Mono: the window calls the agent desktop declares, answered plainly. */
int SetForegroundWindow(void *hwnd) { return 1; }
