/* Stand-in for the Windows sound device behind FrmMain's PlaySound Declare (winmm.dll).
   Mono finds it as libwinmm.so beside the exe. It plays nothing and reports success. */
int PlaySoundA(const char *name, int module, int flags)
{
    (void)name; (void)module; (void)flags;
    return 1;
}
