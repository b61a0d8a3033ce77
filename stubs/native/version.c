/*
 * Stand-in for version.dll: GetFileVersionInfoSizeA, as 003
 * kenshin_xml.vb GetMSXMLMajorVersionNumber calls it on the MSXML dll of the system folder: the size in
 * bytes of the file's version resource (RT_VERSION, read from the PE file's resource directory), 0 when
 * the file is missing or has none. The path may hold backslashes.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static unsigned int u16(const unsigned char *p) { return p[0] | p[1] << 8; }
static unsigned int u32(const unsigned char *p) { return u16(p) | u16(p + 2) << 16; }

/* The first entry of a resource directory with the given id (any id when id < 0), or 0. */
static unsigned int resource_entry(const unsigned char *dir, long id)
{
    unsigned int count = u16(dir + 12) + u16(dir + 14);
    for (unsigned int i = 0; i < count; i++) {
        const unsigned char *e = dir + 16 + 8 * i;
        if (id < 0 || u32(e) == (unsigned long)id)
            return u32(e + 4);
    }
    return 0;
}

unsigned int GetFileVersionInfoSizeA(const char *filename, unsigned int *handle)
{
    char *path = strdup(filename);
    unsigned char *img = NULL;
    unsigned int size = 0;
    long len = 0;
    for (char *c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    if (handle)
        *handle = 0;
    FILE *f = fopen(path, "rb");
    free(path);
    if (!f)
        return 0;
    fseek(f, 0, SEEK_END);
    len = ftell(f);
    rewind(f);
    img = malloc(len > 64 ? len : 64);
    if (fread(img, 1, len, f) == (size_t)len && len > 64 && img[0] == 'M' && img[1] == 'Z') {
        const unsigned char *pe = img + u32(img + 0x3C);
        if (pe + 24 <= img + len && memcmp(pe, "PE\0\0", 4) == 0) {
            const unsigned char *opt = pe + 24;
            const unsigned char *sections = opt + u16(pe + 20);
            unsigned int rsrc = u32(opt + (u16(opt) == 0x20B ? 112 : 96) + 2 * 8);
            for (unsigned int s = 0; rsrc && s < u16(pe + 6); s++) {
                const unsigned char *sh = sections + 40 * s;
                unsigned int va = u32(sh + 12), raw = u32(sh + 20), vsize = u32(sh + 8);
                if (rsrc < va || rsrc >= va + (vsize ? vsize : u32(sh + 16)))
                    continue;
                const unsigned char *root = img + raw + (rsrc - va);
                unsigned int e = resource_entry(root, 16); /* RT_VERSION */
                for (int level = 0; level < 2 && (e & 0x80000000u); level++)
                    e = resource_entry(root + (e & 0x7FFFFFFFu), -1);
                if (e && !(e & 0x80000000u))
                    size = u32(root + e + 4);
                break;
            }
        }
    }
    free(img);
    fclose(f);
    return size;
}
