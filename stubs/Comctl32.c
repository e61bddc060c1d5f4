/* Stand-in for Windows' Comctl32.dll: there are no common controls to register here. */
int InitCommonControls(void)
{
    return 0;
}
