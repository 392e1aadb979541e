/* Stand-in for kernel32.dll under Mono on Linux, where Windows' own is not there: the program's
   .config maps kernel32.dll to this library, built by the program's build. It holds the one call
   the program makes, CreateSymbolicLinkW, and makes the link with symlink(). */
#include <stdint.h>
#include <stdlib.h>
#include <unistd.h>

/* A UTF-16 path as UTF-8, with Windows' backslashes turned into slashes. */
static char *utf8_path(const uint16_t *w)
{
    size_t n = 0;
    while (w[n])
        n++;
    char *s = malloc(n * 3 + 1), *p = s;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && w[i + 1] >= 0xDC00 && w[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c == '\\')
            c = '/';
        if (c < 0x80) {
            *p++ = c;
        } else if (c < 0x800) {
            *p++ = 0xC0 | c >> 6;
            *p++ = 0x80 | (c & 0x3F);
        } else if (c < 0x10000) {
            *p++ = 0xE0 | c >> 12;
            *p++ = 0x80 | (c >> 6 & 0x3F);
            *p++ = 0x80 | (c & 0x3F);
        } else {
            *p++ = 0xF0 | c >> 18;
            *p++ = 0x80 | (c >> 12 & 0x3F);
            *p++ = 0x80 | (c >> 6 & 0x3F);
            *p++ = 0x80 | (c & 0x3F);
        }
    }
    *p = 0;
    return s;
}

/* Nonzero on success; on failure errno tells why. The flags (1: the target is a folder) matter
   only on Windows. */
unsigned char CreateSymbolicLinkW(const uint16_t *link, const uint16_t *target, uint32_t flags)
{
    char *l = utf8_path(link), *t = utf8_path(target);
    int rc = symlink(t, l);
    free(l);
    free(t);
    (void)flags;
    return rc == 0;
}
