/* Stands for the splicer driver DLL "FSILib": the splicer's memory is a folder
   ($FSILIB_DIR, default /tmp/fsilib) with one file per address. */
#include <stdio.h>
#include <stdlib.h>

static FILE *fsi_open(const char *name, const char *mode)
{
    const char *d = getenv("FSILIB_DIR");
    char p[4096];
    snprintf(p, sizeof p, "%s/%s", d && *d ? d : "/tmp/fsilib", name);
    return fopen(p, mode);
}

static int fsi_io(unsigned char *buff, unsigned addr, unsigned size, int set)
{
    char n[16];
    snprintf(n, sizeof n, "%u", addr);
    FILE *f = fsi_open(n, set ? "wb" : "rb");
    if (!f) return 0;
    size_t r = set ? fwrite(buff, 1, size, f) : fread(buff, 1, size, f);
    fclose(f);
    return (int)r;
}

int FsiGetPara(unsigned char *buff, unsigned addr, unsigned size) { return fsi_io(buff, addr, size, 0); }
int FsiSetPara(unsigned char *buff, unsigned addr, unsigned size) { return fsi_io(buff, addr, size, 1); }

int FsiSetKey(unsigned keycode)
{
    FILE *f = fsi_open("keys", "a");
    if (f) { fprintf(f, "%u\n", keycode); fclose(f); }
    return 0;
}

int FsiGetVideoStatus(void)
{
    int v = 0;
    FILE *f = fsi_open("video", "r");
    if (f) { if (fscanf(f, "%d", &v) != 1) v = 0; fclose(f); }
    return v;
}
