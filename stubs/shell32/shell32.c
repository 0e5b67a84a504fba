/* Stand-in for the Windows shell's SHChangeNotify (shell32.dll), which CmdLine calls to tell the
   shell that file associations changed. There is no desktop shell to notify here, so it does nothing.
   Built with gcc into libshell32.so; Mono finds it through LD_LIBRARY_PATH. */
void SHChangeNotify(int wEventId, int uFlags, int dwItem1, int dwItem2)
{
}
