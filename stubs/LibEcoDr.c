/* Stand-in for LibEcoDr.dll, the game client's native library that reads files out of the
   client's data files; the real one can't be had here. In this stand-in, data file n of the
   install folder is the plain folder <folder>/<n>, and a named file in it is a plain file there.
   It holds only the three calls IrisView makes. Built into libLibEcoDr.so, which Mono loads
   for "LibEcoDr.dll". */
#include <iconv.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/stat.h>

static char root[4096];     /* the install folder */
static char found[8192];    /* the file that TestNamedDatFileW found last */

/* Turns a zero-terminated UTF-16 text into zero-terminated UTF-8 in out. */
static int to_utf8(const uint16_t *text, char *out, size_t size)
{
	size_t len = 0, left = size - 1, r;
	char *in = (char *)text;
	iconv_t cd = iconv_open("UTF-8", "UTF-16LE");
	if (cd == (iconv_t)-1)
		return 0;
	while (text[len])
		len++;
	len *= 2;
	r = iconv(cd, &in, &len, &out, &left);
	iconv_close(cd);
	*out = '\0';
	return r != (size_t)-1;
}

int InitializeW(const uint16_t *path)
{
	if (!to_utf8(path, root, sizeof root))
		return 0;
	if (!root[0])
		strcpy(root, ".");
	return 1;
}

int TestNamedDatFileW(int dat, const uint16_t *name, int *size)
{
	char file[4096];
	struct stat st;
	if (!to_utf8(name, file, sizeof file))
		return 0;
	snprintf(found, sizeof found, "%s/%d/%s", root, dat, file);
	if (stat(found, &st) != 0 || !S_ISREG(st.st_mode))
		return 0;
	*size = (int)st.st_size;
	return 1;
}

void GetReadBuffer(unsigned char *buffer, int size)
{
	FILE *fp = fopen(found, "rb");
	if (!fp)
		return;
	fread(buffer, 1, size, fp);
	fclose(fp);
}
