/* Stands in for VFFUtils.dll, the vendor's VFF volume library (Lib "VFFUtils.dll" in 024 VFFCat,
 * 020 ReconInterface, 021 ReconJobManager). Built by build.sh to build/native/libVFFUtils.so.
 *
 * A VFF file is a text header of "name=value;" lines (size=X Y[ Z]; bits=N; rank=2|3; ...) ending in
 * a line that starts with a form feed, then the raw elements, slice after slice.
 * Appending joins volumes along z: the output takes the first file's header with size and rank
 * rewritten, then the data of every file in turn. Stitching places volume k at k times the
 * translation of the 4x4 row-by-row matrix (elements 3, 7, 11, in voxels; z taken as a distance),
 * later volumes painted over earlier ones.
 * Returns 0 on success; -1 an input can't be read, -2 not a VFF, -3 the volumes don't match,
 * -4 the output can't be written, -5 bad arguments; a stitch whose z offset would leave a gap
 * returns the largest z offset it accepts. Paths may use backslashes. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct { char *text; long data; int rank; long nx, ny, nz; int bits; } vff;

static long nearest(double d) { return (long)(d < 0 ? d - 0.5 : d + 0.5); }

static void unix_path(char *dst, const char *src, size_t n)
{
    size_t i;
    for (i = 0; src[i] && i + 1 < n; i++) dst[i] = src[i] == '\\' ? '/' : src[i];
    dst[i] = 0;
}

static FILE *open_path(const char *path, const char *mode)
{
    char p[4096];
    if (!path) return NULL;
    unix_path(p, path, sizeof p);
    return fopen(p, mode);
}

/* Reads the header of path; 0 or an error code. */
static int read_vff(const char *path, vff *v)
{
    char line[1024];
    size_t len = 0, cap = 4096;
    FILE *f = open_path(path, "rb");
    memset(v, 0, sizeof *v);
    v->bits = 8;
    if (!f) return -1;
    v->text = malloc(cap);
    v->text[0] = 0;
    while (fgets(line, sizeof line, f)) {
        if (line[0] == '\f') {
            v->data = ftell(f);
            fclose(f);
            if (v->nx < 1 || v->ny < 1 || v->nz < 1 || v->bits < 8 || v->bits % 8) return -2;
            return 0;
        }
        if (!strncmp(line, "size=", 5)) {
            v->nz = 1;
            if (sscanf(line + 5, "%ld %ld %ld", &v->nx, &v->ny, &v->nz) < 2) break;
        } else if (!strncmp(line, "bits=", 5)) v->bits = atoi(line + 5);
        else if (!strncmp(line, "rank=", 5)) v->rank = atoi(line + 5);
        if (len + strlen(line) + 1 > cap) v->text = realloc(v->text, cap = 2 * cap + strlen(line));
        strcpy(v->text + len, line);
        len += strlen(line);
    }
    fclose(f);
    return -2;
}

/* The first volume's header with the new size, as a rank 3 volume. */
static void write_header(FILE *f, const vff *v, long nz)
{
    char *s = v->text, *e;
    for (; *s; s = e) {
        e = strchr(s, '\n');
        e = e ? e + 1 : s + strlen(s);
        if (!strncmp(s, "size=", 5)) fprintf(f, "size=%ld %ld %ld;\n", v->nx, v->ny, nz);
        else if (!strncmp(s, "rank=", 5)) fputs("rank=3;\n", f);
        else fwrite(s, 1, e - s, f);
    }
    fputs("\f\n", f);
}

static void free_all(vff *v, int n)
{
    int i;
    for (i = 0; i < n; i++) free(v[i].text);
    free(v);
}

/* Reads all headers; equal x, y and bits (16 where bits16 is set). */
static int read_all(const char **names, int n, int bits16, vff **out)
{
    int i, rc = 0;
    vff *v = calloc(n, sizeof *v);
    for (i = 0; i < n && !rc; i++) {
        rc = read_vff(names[i], &v[i]);
        if (!rc && (v[i].nx != v[0].nx || v[i].ny != v[0].ny || v[i].bits != v[0].bits || (bits16 && v[i].bits != 16)))
            rc = -3;
    }
    if (rc) { free_all(v, n); return rc; }
    *out = v;
    return 0;
}

static int append_list(const char *merged, const char **names, int n, int bits16)
{
    vff *v;
    long nz = 0, left;
    int i, rc;
    char buf[65536];
    FILE *o, *f;
    if (n < 1) return -5;
    if ((rc = read_all(names, n, bits16, &v))) return rc;
    for (i = 0; i < n; i++) nz += v[i].nz;
    if (!(o = open_path(merged, "wb"))) { free_all(v, n); return -4; }
    write_header(o, &v[0], nz);
    for (i = 0; i < n && !rc; i++) {
        if (!(f = open_path(names[i], "rb"))) { rc = -1; break; }
        fseek(f, v[i].data, SEEK_SET);
        for (left = v[i].nx * v[i].ny * v[i].nz * (v[i].bits / 8); left > 0; left -= (long)sizeof buf) {
            size_t k = left < (long)sizeof buf ? (size_t)left : sizeof buf;
            if (fread(buf, 1, k, f) != k) { rc = -1; break; }
            fwrite(buf, 1, k, o);
        }
        fclose(f);
    }
    if (fclose(o) && !rc) rc = -4;
    free_all(v, n);
    return rc;
}

/* The files named by a printf spec holding one %d (e.g. "scan%04d.vff"), numbers start..end. */
static int append_spec(const char *merged, const char *spec, short start, short end, int bits16)
{
    const char *pc = spec ? strchr(spec, '%') : NULL;
    int n = end - start + 1, i, rc;
    char (*names)[512];
    const char **p;
    if (!pc || strchr(pc + 1, '%') || pc[strspn(pc + 1, "0123456789") + 1] != 'd' || n < 1) return -5;
    names = malloc(n * sizeof *names);
    p = malloc(n * sizeof *p);
    for (i = 0; i < n; i++) {
        snprintf(names[i], sizeof names[i], spec, start + i);
        p[i] = names[i];
    }
    rc = append_list(merged, p, n, bits16);
    free(names);
    free(p);
    return rc;
}

static int stitch_list(const char *outname, const char **names, int n, const char *matrix)
{
    double m[16];
    long tx, ty, tz, nz = 0, maxz = 0, z, y, slice, row, bpe;
    int i, k, rc;
    char *s = (char *)matrix, *e;
    unsigned char *in, *out;
    vff *v;
    FILE *o, **f;
    if (n < 2 || !matrix) return -5;
    for (i = 0; i < 16; i++, s = e) {
        m[i] = strtod(s, &e);
        if (e == s) break;
    }
    if (i < 12) return -5;
    tx = nearest(m[3]); ty = nearest(m[7]); tz = labs(nearest(m[11]));
    if ((rc = read_all(names, n, 0, &v))) return rc;
    for (i = 0; i < n; i++) {
        if (i < n - 1 && (maxz == 0 || v[i].nz < maxz)) maxz = v[i].nz;
        if (i * tz + v[i].nz > nz) nz = i * tz + v[i].nz;
    }
    if (tz > maxz) { free_all(v, n); return (int)maxz; }
    bpe = v[0].bits / 8;
    row = v[0].nx * bpe;
    slice = row * v[0].ny;
    f = calloc(n, sizeof *f);
    for (i = 0; i < n && !rc; i++) if (!(f[i] = open_path(names[i], "rb"))) rc = -1;
    if (!rc && !(o = open_path(outname, "wb"))) rc = -4;
    if (!rc) {
        in = malloc(slice); out = malloc(slice);
        write_header(o, &v[0], nz);
        for (z = 0; z < nz && !rc; z++) {
            memset(out, 0, slice);
            for (k = 0; k < n; k++) {
                long zs = z - k * tz, dx = k * tx, dy = k * ty, x0, x1;
                if (zs < 0 || zs >= v[k].nz) continue;
                fseek(f[k], v[k].data + zs * slice, SEEK_SET);
                if (fread(in, 1, slice, f[k]) != (size_t)slice) { rc = -1; break; }
                x0 = dx < 0 ? -dx : 0;
                x1 = dx > 0 ? v[k].nx - dx : v[k].nx;
                if (x1 <= x0) continue;
                for (y = 0; y < v[k].ny; y++) {
                    if (y + dy < 0 || y + dy >= v[k].ny) continue;
                    memcpy(out + (y + dy) * row + (x0 + dx) * bpe, in + y * row + x0 * bpe, (x1 - x0) * bpe);
                }
            }
            fwrite(out, 1, slice, o);
        }
        if (fclose(o) && !rc) rc = -4;
        free(in); free(out);
    }
    for (i = 0; i < n; i++) if (f[i]) fclose(f[i]);
    free(f);
    free_all(v, n);
    return rc;
}

int vffAppend16BitFiles(const char *strMergedFile, const char *strAppendToFileName, const char *strAppendToEndFileName)
{
    const char *p[2] = { strAppendToFileName, strAppendToEndFileName };
    return append_list(strMergedFile, p, 2, 1);
}

int vffAppendMany16BitFiles(const char *strMergedFile, const char *strFileNameBase, short iStart, short iEnd)
{
    return append_spec(strMergedFile, strFileNameBase, iStart, iEnd, 1);
}

int vffAppendFiles(const char *strMergedFile, const char *strFileNameBaseSpec, short iStart, short iEnd)
{
    return append_spec(strMergedFile, strFileNameBaseSpec, iStart, iEnd, 0);
}

int stitchTwoFiles(const char *strOutputFile, const char *strFileNameOne, const char *strFileNameTwo, const char *strMatrix)
{
    const char *p[2] = { strFileNameOne, strFileNameTwo };
    return stitch_list(strOutputFile, p, 2, strMatrix);
}

/* strImageList: the paths, each followed by '*'. */
int stitchMultiSimple(const char *strOutputFile, const char *strImageList, int iNumImages, const char *strMatrix)
{
    char *list, *s, *e;
    const char **p;
    int n = 0, rc;
    if (!strImageList || iNumImages < 2) return -5;
    list = strdup(strImageList);
    p = calloc(iNumImages, sizeof *p);
    for (s = list; n < iNumImages && (e = strchr(s, '*')); s = e + 1) {
        *e = 0;
        if (*s) p[n++] = s;
    }
    rc = n == iNumImages ? stitch_list(strOutputFile, p, n, strMatrix) : -5;
    free(p);
    free(list);
    return rc;
}
