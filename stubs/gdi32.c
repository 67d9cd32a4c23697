/* Stand-in for gdi32's AddFontResourceA: there is no Windows font table here, so no font is added. */
int AddFontResourceA(const char *file)
{
    return 0;
}
