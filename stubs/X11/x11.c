/* stubs/X11: libx11localemodifiers.so, which Mono's Windows Forms calls in place of libX11's XSetLocaleModifiers (a
   dllentry in the "libX11" dllmap of System.Windows.Forms.dll.config, an install step: README "Under Mono"). Its
   keyboard declares that function, whose answer is a string (NULL when it fails), as returning a bool, and reads only
   the pointer's lowest byte: a string whose address ends in 00 read as a failure, and then it opened no input method
   ("Could not set X locale modifiers", about one start in ten). Without one, Escape gives no KeyPress, so a window that
   closes on Escape's KeyPress (Sobre) stayed open. Here the answer is libX11's, as a bool. */
extern char *XSetLocaleModifiers(const char *modifiers);

int XSetLocaleModifiersBool(const char *modifiers)
{
    return XSetLocaleModifiers(modifiers) != 0;
}
