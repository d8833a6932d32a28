/*
 * Stand-in for the Windows API calls of the program, which Mono on Linux lacks:
 *   kernel32 GetPrivateProfileString / WritePrivateProfileString (Telsano's AwIni, the ini file)
 *   shell32  SHGetFileInfo (FormDlgAbout's icon; answered as by a shell that has no icons)
 * Built with gcc into libwinapi.so; Telsano.dll.config and App.exe.config map the DLL names to it.
 * Strings arrive as UTF-8 (Mono's marshalling of CharSet.Ansi); paths arrive with backslashes.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

/* A Windows path with its backslashes turned into slashes; free it. */
static char *unix_path(const char *path)
{
	char *p = strdup(path ? path : ""), *c;
	for (c = p; *c; c++)
		if (*c == '\\')
			*c = '/';
	return p;
}

/* Cuts the blanks at both ends of s in place and returns its first kept character. */
static char *trim(char *s)
{
	char *e = s + strlen(s);
	while (*s && isspace((unsigned char)*s))
		s++;
	while (e > s && isspace((unsigned char)e[-1]))
		*--e = '\0';
	return s;
}

/* The file's lines (without line ends); *count gets their number. NULL if the file can't be read. */
static char **read_lines(const char *file, int *count)
{
	FILE *f = fopen(file, "rb");
	char **lines = NULL, *line = NULL;
	size_t cap = 0;
	ssize_t len;
	*count = 0;
	if (!f)
		return NULL;
	while ((len = getline(&line, &cap, f)) >= 0) {
		while (len > 0 && (line[len - 1] == '\n' || line[len - 1] == '\r'))
			line[--len] = '\0';
		lines = realloc(lines, sizeof(char *) * (*count + 1));
		lines[(*count)++] = strdup(line);
	}
	free(line);
	fclose(f);
	return lines ? lines : calloc(1, sizeof(char *));
}

static void free_lines(char **lines, int count)
{
	int i;
	for (i = 0; i < count; i++)
		free(lines[i]);
	free(lines);
}

/* Whether the line is the header "[section]" (names compare without case). */
static int is_section(const char *line, const char *section)
{
	char *copy = strdup(line), *s = trim(copy), *end;
	int found = 0;
	if (*s == '[' && (end = strchr(s, ']')) != NULL) {
		*end = '\0';
		found = section == NULL || strcasecmp(trim(s + 1), section) == 0;
	}
	free(copy);
	return found;
}

/* If the line is "key=value" for this key, a copy of its trimmed value (to free); else NULL. */
static char *key_value(const char *line, const char *key)
{
	char *copy = strdup(line), *eq = strchr(copy, '='), *value = NULL;
	if (eq != NULL) {
		*eq = '\0';
		if (strcasecmp(trim(copy), key) == 0)
			value = strdup(trim(eq + 1));
	}
	free(copy);
	return value;
}

/*
 * Copies the key's value (its blanks cut, one pair of enclosing quotes dropped) into buffer, at most
 * size - 1 characters. A missing file, section or key gives the default with its trailing blanks cut.
 * Returns the number of characters copied.
 */
int GetPrivateProfileString(const char *section, const char *key, const char *def,
	char *buffer, int size, const char *file)
{
	char *path = unix_path(file), **lines, *value = NULL, *text;
	int count, i, in_section = 0, len;
	lines = read_lines(path, &count);
	free(path);
	for (i = 0; i < count && value == NULL && section && key; i++) {
		if (is_section(lines[i], NULL))
			in_section = is_section(lines[i], section);
		else if (in_section)
			value = key_value(lines[i], key);
	}
	if (lines)
		free_lines(lines, count);
	if (value == NULL) {
		value = strdup(def ? def : "");
		len = strlen(value);
		while (len > 0 && value[len - 1] == ' ')
			value[--len] = '\0';
	}
	text = value;
	len = strlen(text);
	if (len >= 2 && (text[0] == '"' || text[0] == '\'') && text[len - 1] == text[0]) {
		text++;
		len -= 2;
	}
	if (size <= 0) {
		free(value);
		return 0;
	}
	if (len > size - 1)
		len = size - 1;
	memcpy(buffer, text, len);
	buffer[len] = '\0';
	free(value);
	return len;
}

/*
 * Writes "key=value" into the section, replacing the key's line or adding it after the section's
 * last line; adds the section at the end of the file, and the file, when missing. A NULL value
 * removes the key, a NULL key the whole section. Returns nonzero on success.
 */
int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *file)
{
	char *path = unix_path(file), **lines, *old;
	int count, i, start = -1, end = -1, at = -1, ok;
	FILE *f;
	if (section == NULL) {
		free(path);
		return 0;
	}
	lines = read_lines(path, &count);
	if (lines == NULL)
		lines = calloc(1, sizeof(char *));
	for (i = 0; i < count; i++) {
		if (is_section(lines[i], NULL)) {
			if (start >= 0)
				break;
			if (is_section(lines[i], section))
				start = i;
		} else if (start >= 0) {
			if (lines[i][0] != '\0')
				end = i;
			if (key && at < 0 && (old = key_value(lines[i], key)) != NULL) {
				at = i;
				free(old);
			}
		}
	}
	if (end < 0)
		end = start;
	f = fopen(path, "wb");
	free(path);
	if (f == NULL) {
		free_lines(lines, count);
		return 0;
	}
	for (i = 0; i < count; i++) {
		if (start >= 0 && key == NULL && i >= start && i <= end)
			continue;
		if (i == at) {
			if (value)
				fprintf(f, "%s=%s\r\n", key, value);
			continue;
		}
		fprintf(f, "%s\r\n", lines[i]);
		if (i == end && at < 0 && key && value)
			fprintf(f, "%s=%s\r\n", key, value);
	}
	if (start < 0 && key && value)
		fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
	ok = fclose(f) == 0;
	free_lines(lines, count);
	return ok;
}

/*
 * A shell without icons: clears the answer and, asked for an icon (SHGFI_ICON) as the About box
 * asks, has none to give and fails (returns 0), so the caller takes its stock icon. Asked nothing
 * more, it answers for a file that exists.
 */
#define SHGFI_ICON 0x100
void *SHGetFileInfo(const char *pszPath, int dwFileAttributes, void *psfi, int cbFileInfo, int uFlags)
{
	char *path = unix_path(pszPath);
	struct stat st;
	int exists = stat(path, &st) == 0;
	free(path);
	if (psfi != NULL && cbFileInfo > 0)
		memset(psfi, 0, cbFileInfo);
	if (uFlags & SHGFI_ICON)
		return NULL;
	return (void *)(long)exists;
}
