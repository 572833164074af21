/*
 * shell32.c - stand-in for SHFileOperationA of the Windows shell32.dll,
 * as the photo viewer uses it: FO_DELETE, with FOF_ALLOWUNDO sending the
 * file to the Recycle Bin, here the freedesktop.org Trash of the user.
 * Mono loads it as libshell32.so from the folder of the calling assembly.
 *
 * Build: gcc -shared -fPIC -O2 -o libshell32.so shell32.c
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <errno.h>
#include <fcntl.h>
#include <time.h>
#include <unistd.h>
#include <sys/stat.h>

#define FO_DELETE      3
#define FOF_ALLOWUNDO  0x40
#define PATHMAX        4096

/* The 64-bit Windows layout of SHFILEOPSTRUCTA. */
typedef struct {
	void *hwnd;
	unsigned int wFunc;
	const char *pFrom;
	const char *pTo;
	unsigned short fFlags;
	int fAnyOperationsAborted;
	void *hNameMappings;
	const char *lpszProgressTitle;
} SHFILEOPSTRUCTA;

/* mkdir that is content when the folder is already there. */
static int make_dir(const char *path)
{
	return (mkdir(path, 0700) == 0 || errno == EEXIST) ? 0 : -1;
}

/* out = a + b; -1 when it does not fit, so no path is ever cut short. */
static int join(char *out, const char *a, const char *b)
{
	int r = snprintf(out, PATHMAX, "%s%s", a, b);

	return (r < 0 || r >= PATHMAX) ? -1 : 0;
}

/* Finds (and creates) the Trash folder with its files/ and info/. */
static int trash_dir(char *trash)
{
	const char *data = getenv("XDG_DATA_HOME");
	const char *home = getenv("HOME");
	char sub[PATHMAX];

	if (data && *data == '/') {
		if (make_dir(data) || join(trash, data, "/Trash")) return -1;
	} else {
		if (!home || !*home) return -1;
		if (join(sub, home, "/.local") || make_dir(sub)) return -1;
		if (join(sub, home, "/.local/share") || make_dir(sub)) return -1;
		if (join(trash, home, "/.local/share/Trash")) return -1;
	}
	if (make_dir(trash)) return -1;
	if (join(sub, trash, "/files") || make_dir(sub)) return -1;
	return (join(sub, trash, "/info") || make_dir(sub)) ? -1 : 0;
}

/* Writes src percent-encoded, '/' and unreserved characters kept. */
static void percent_encode(FILE *f, const char *src)
{
	const unsigned char *p;

	for (p = (const unsigned char *)src; *p; p++) {
		if ((*p >= 'A' && *p <= 'Z') || (*p >= 'a' && *p <= 'z') ||
		    (*p >= '0' && *p <= '9') || strchr("/-_.~", *p))
			fputc(*p, f);
		else
			fprintf(f, "%%%02X", *p);
	}
}

/* Copies a regular file, keeping its mode and times; then unlinks src. */
static int copy_and_unlink(const char *src, const char *dst)
{
	char buf[65536];
	struct stat st;
	struct timespec times[2];
	ssize_t r;
	int in, out, ok = 1;

	in = open(src, O_RDONLY);
	if (in < 0) return -1;
	if (fstat(in, &st) || !S_ISREG(st.st_mode)) { close(in); return -1; }
	out = open(dst, O_WRONLY | O_CREAT | O_EXCL, st.st_mode & 07777);
	if (out < 0) { close(in); return -1; }
	while ((r = read(in, buf, sizeof buf)) > 0)
		if (write(out, buf, r) != r) { ok = 0; break; }
	if (r < 0) ok = 0;
	times[0] = st.st_atim;
	times[1] = st.st_mtim;
	futimens(out, times);
	if (close(out)) ok = 0;
	close(in);
	if (!ok) { unlink(dst); return -1; }
	return unlink(src);
}

/* Moves one file (absolute path) into the Trash. */
static int trash_file(const char *abs)
{
	char trash[PATHMAX], info[PATHMAX], dest[PATHMAX], name[PATHMAX], sub[PATHMAX];
	const char *base = strrchr(abs, '/') + 1;
	const char *dot = strrchr(base, '.');
	size_t stem = (dot && dot != base) ? (size_t)(dot - base) : strlen(base);
	char date[32];
	time_t now = time(NULL);
	struct stat st;
	FILE *f;
	int fd, n, r;

	if (!*base || trash_dir(trash)) return -1;

	/* Claim a free name: info/<name>.trashinfo is created exclusively. */
	for (n = 1; ; n++) {
		if (n > 10000) return -1;
		r = (n == 1) ? snprintf(name, sizeof name, "%s", base) :
			snprintf(name, sizeof name, "%.*s.%d%s", (int)stem, base, n, base + stem);
		if (r < 0 || r >= (int)sizeof name) return -1;
		if (join(sub, "/files/", name) || join(dest, trash, sub)) return -1;
		if (join(sub, "/info/", name) || join(info, trash, sub)) return -1;
		if (join(sub, info, ".trashinfo")) return -1;
		strcpy(info, sub);
		if (lstat(dest, &st) == 0)
			continue;
		fd = open(info, O_WRONLY | O_CREAT | O_EXCL, 0600);
		if (fd >= 0) break;
		if (errno != EEXIST) return -1;
	}

	f = fdopen(fd, "w");
	if (!f) { close(fd); unlink(info); return -1; }
	strftime(date, sizeof date, "%Y-%m-%dT%H:%M:%S", localtime(&now));
	fputs("[Trash Info]\nPath=", f);
	percent_encode(f, abs);
	fprintf(f, "\nDeletionDate=%s\n", date);
	if (fclose(f)) { unlink(info); return -1; }

	if (rename(abs, dest) == 0)
		return 0;
	if (errno == EXDEV && copy_and_unlink(abs, dest) == 0)
		return 0;
	unlink(info);
	return -1;
}

/* Deletes one path from the pFrom list; 0 when it went. */
static int delete_one(const char *given, int to_trash)
{
	char path[PATHMAX], abs[PATHMAX], cwd[PATHMAX];
	struct stat st;
	char *p;
	size_t len;

	if (join(path, given, "")) return -1;
	for (p = path; *p; p++)
		if (*p == '\\') *p = '/';
	len = strlen(path);
	while (len > 1 && path[len - 1] == '/')
		path[--len] = '\0';

	if (path[0] == '/') {
		strcpy(abs, path);
	} else {
		if (!getcwd(cwd, sizeof cwd - 1)) return -1;
		strcat(cwd, "/");
		if (join(abs, cwd, path)) return -1;
	}
	if (lstat(abs, &st) != 0)
		return -1;
	if (to_trash)
		return trash_file(abs);
	return remove(abs);
}

/*
 * pFrom is, on Windows, a list of NUL-separated paths ended by two NULs.
 * Mono's ANSI string marshalling cuts a string at its first embedded NUL,
 * so what arrives from the VB callers (path & Chr(0)) is one path with a
 * single NUL; the bytes after it are other heap data, not a second path.
 * Only the first path is therefore taken: reading on could delete a file
 * named by stray memory. Both callers pass exactly one path.
 */
int SHFileOperationA(SHFILEOPSTRUCTA *op)
{
	if (!op || op->wFunc != FO_DELETE || !op->pFrom || !*op->pFrom)
		return 1;
	return delete_one(op->pFrom, op->fFlags & FOF_ALLOWUNDO) ? 1 : 0;
}
