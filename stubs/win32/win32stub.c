/*
 * Stand-in for the Windows functions that GarreFen's Win32 class calls and that Mono does not
 * serve on this machine: GetDC, ReleaseDC and UpdateLayeredWindow (user32), CreateCompatibleDC,
 * SelectObject, DeleteObject and DeleteDC (gdi32), CoInternetSetFeatureEnabled (urlmon).
 * Windows' window manager and renderer are not rebuilt: each function reports success and draws
 * nothing. GarreFen.exe.config (beside it) maps those functions here for Mono only; SetWindowPos
 * and SendMessage stay with Mono's own user32.
 */

static char device_context;   /* address handed out as the screen's and the memory DC */
static char previous_object;  /* address handed out as the object a DC held before */

void *GetDC(void *hwnd) { (void)hwnd; return &device_context; }

int ReleaseDC(void *hwnd, void *hdc) { (void)hwnd; (void)hdc; return 1; }

int UpdateLayeredWindow(void *hwnd, void *hdc_dst, void *pt_dst, void *size, void *hdc_src,
                        void *pt_src, int key, void *blend, int flags)
{
    (void)hwnd; (void)hdc_dst; (void)pt_dst; (void)size; (void)hdc_src;
    (void)pt_src; (void)key; (void)blend; (void)flags;
    return 1;
}

void *CreateCompatibleDC(void *hdc) { (void)hdc; return &device_context; }

void *SelectObject(void *hdc, void *object) { (void)hdc; (void)object; return &previous_object; }

int DeleteObject(void *object) { (void)object; return 1; }

int DeleteDC(void *hdc) { (void)hdc; return 1; }

int CoInternetSetFeatureEnabled(int feature, int flags, int enable)
{
    (void)feature; (void)flags; (void)enable;
    return 0; /* S_OK */
}
