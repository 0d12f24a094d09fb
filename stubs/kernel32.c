/* Stand-in for the INI calls of the Windows kernel32 library that Options.vb declares, built
 * as libkernel32.so beside the exe. GLib's GKeyFile reads and writes the file. */
#include <glib.h>
#include <stdlib.h>
#include <string.h>

/* The program joins its folder and the file name with a backslash. A file that is missing or
 * cannot be read gives an empty key file. The path is handed back for a write, else freed. */
static GKeyFile *load(const char *file, char **path)
{
    GKeyFile *kf = g_key_file_new();
    char *unix_path = g_strdelimit(g_strdup(file), "\\", '/');
    g_key_file_load_from_file(kf, unix_path, G_KEY_FILE_KEEP_COMMENTS, NULL);
    if (path) *path = unix_path;
    else g_free(unix_path);
    return kf;
}

/* Writes the whole file, creating it on the first write; nonzero on success. */
static int save(GKeyFile *kf, char *path)
{
    int ok = g_key_file_save_to_file(kf, path, NULL);
    g_key_file_free(kf);
    g_free(path);
    return ok;
}

/* Copies at most size - 1 characters and a NUL; returns the number copied. */
static unsigned copy(char *buf, unsigned size, const char *text)
{
    size_t len = strlen(text);
    if (size == 0) return 0;
    if (len >= size) len = size - 1;
    memcpy(buf, text, len);
    buf[len] = 0;
    return len;
}

/* Copies the entries, each ending in NUL, and one more NUL after the last; returns the number
 * copied without that last NUL. A list cut at the buffer size ends in two NULs and gives
 * size - 2. */
static unsigned copy_list(char *buf, unsigned size, gchar **items)
{
    GString *list = g_string_new(NULL);
    unsigned len;
    for (gchar **item = items; *item; item++)
        g_string_append_len(list, *item, strlen(*item) + 1);
    if (size < 2) {
        len = 0;
        if (size) buf[0] = 0;
    } else if (list->len + 1 > size) {
        len = size - 2;
        memcpy(buf, list->str, len);
        buf[len] = buf[len + 1] = 0;
    } else {
        len = list->len;
        memcpy(buf, list->str, len);
        buf[len] = 0;
        if (len == 0) buf[1] = 0;
    }
    g_string_free(list, TRUE);
    g_strfreev(items);
    return len;
}

/* The stored value, or NULL where the file, the section or the key is missing. */
static char *lookup(const char *section, const char *key, const char *file)
{
    GKeyFile *kf = load(file, NULL);
    char *value = g_key_file_get_value(kf, section, key, NULL);
    g_key_file_free(kf);
    return value;
}

unsigned GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                  char *buf, unsigned size, const char *file)
{
    char *value = lookup(section, key, file);
    unsigned len = copy(buf, size, value ? value : def ? def : "");
    g_free(value);
    return len;
}

/* The leading digits of the value; the default for a missing key or an empty value. */
int GetPrivateProfileIntA(const char *section, const char *key, int def, const char *file)
{
    char *value = lookup(section, key, file);
    int result = value && *value ? (int)strtol(value, NULL, 10) : def;
    g_free(value);
    return result;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *path;
    GKeyFile *kf = load(file, &path);
    g_key_file_set_value(kf, section, key, value);
    return save(kf, path);
}

unsigned GetPrivateProfileSectionNamesA(char *buf, unsigned size, const char *file)
{
    GKeyFile *kf = load(file, NULL);
    gchar **names = g_key_file_get_groups(kf, NULL);
    g_key_file_free(kf);
    return copy_list(buf, size, names);
}

/* The section's entries as key=value. */
unsigned GetPrivateProfileSectionA(const char *section, char *buf, unsigned size, const char *file)
{
    GKeyFile *kf = load(file, NULL);
    gsize count = 0;
    gchar **keys = g_key_file_get_keys(kf, section, &count, NULL);
    gchar **entries = g_new0(gchar *, count + 1);
    for (gsize i = 0; i < count; i++) {
        char *value = g_key_file_get_value(kf, section, keys[i], NULL);
        entries[i] = g_strconcat(keys[i], "=", value, NULL);
        g_free(value);
    }
    g_strfreev(keys);
    g_key_file_free(kf);
    return copy_list(buf, size, entries);
}

/* Replaces the whole section with the key=value entries of text, each ending in NUL, the last
 * followed by a second NUL. */
int WritePrivateProfileSectionA(const char *section, const char *text, const char *file)
{
    char *path;
    GKeyFile *kf = load(file, &path);
    g_key_file_remove_group(kf, section, NULL);
    for (const char *entry = text; *entry; entry += strlen(entry) + 1) {
        const char *eq = strchr(entry, '=');
        if (!eq) continue;
        char *key = g_strndup(entry, eq - entry);
        g_key_file_set_value(kf, section, g_strstrip(key), eq + 1);
        g_free(key);
    }
    return save(kf, path);
}
