/* Plain stand-in for Windows' user32, not the real library: it lets frmMain's drag handler
   (ReleaseCapture and SendMessage declared from "user32") run under Mono. Both calls do nothing
   and return what Windows returns on success, so the window stays where it is. */

int ReleaseCapture(void)
{
    return 1;
}

int SendMessage(void *hWnd, int Msg, int wParam, int *lParam)
{
    return 0;
}
