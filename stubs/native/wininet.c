/*
 * Stand-in for Windows' wininet.dll under Mono: the entry points that src/FTP.vb declares and
 * calls, with its parameter layouts, doing real FTP through Debian's libcurl.
 * Built as libwininet.so beside the exe, where Mono finds it for `Lib "wininet.dll"`.
 * Handles are small positive integers in a table (they fit FTP.vb's Integer fields). Errors go to
 * errno, which Mono hands to Marshal.GetLastWin32Error for a Declare: 2 missing file, 6 bad handle,
 * 18 no more files, 80 local file exists, 87 unknown option, 12xxx internet errors.
 */
#include <curl/curl.h>
#include <errno.h>
#include <fnmatch.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_PATH_NOT_FOUND 3
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_NO_MORE_FILES 18
#define ERROR_FILE_EXISTS 80
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INTERNET_TIMEOUT 12002
#define ERROR_INTERNET_EXTENDED_ERROR 12003
#define ERROR_INTERNET_NAME_NOT_RESOLVED 12007
#define ERROR_INTERNET_INCORRECT_PASSWORD 12014
#define ERROR_INTERNET_CANNOT_CONNECT 12029
#define ERROR_INTERNET_CONNECTION_ABORTED 12030
#define ERROR_FTP_TRANSFER_IN_PROGRESS 12110

#define INTERNET_OPEN_TYPE_PROXY 3
#define INTERNET_OPTION_PROXY_USERNAME 43
#define INTERNET_OPTION_PROXY_PASSWORD 44
#define INTERNET_FLAG_PASSIVE 0x08000000
#define FTP_TRANSFER_TYPE_ASCII 1
#define FILE_ATTRIBUTE_DIRECTORY 0x10
#define FILE_ATTRIBUTE_NORMAL 0x80

typedef struct { uint32_t lo, hi; } FILETIME;
typedef struct {
    uint32_t dwFileAttributes;
    FILETIME ftCreationTime, ftLastAccessTime, ftLastWriteTime;
    uint32_t nFileSizeHigh, nFileSizeLow, dwReserved0, dwReserved1;
    char cFileName[260];
    char cAlternateFileName[14];
} WIN32_FIND_DATAA;

enum { H_FREE, H_INET, H_CONN, H_FIND };
typedef struct {
    int type, parent;
    char *proxy, *bypass;              /* H_INET */
    char *proxy_user, *proxy_pass;
    CURL *curl;                        /* H_CONN */
    char *host, *user, *pass, *cwd;
    int port, passive;
    WIN32_FIND_DATAA *items;           /* H_FIND */
    int count, next;
} handle_t;

#define MAXH 1024
static handle_t tab[MAXH];
static int last_handle;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static char *dup_or_empty(const char *s) { return strdup(s ? s : ""); }

static int new_handle(int type, int parent) {
    for (int i = 1; i < MAXH; i++) {
        int h = (last_handle + i) % MAXH;
        if (h != 0 && tab[h].type == H_FREE) {
            memset(&tab[h], 0, sizeof tab[h]);
            tab[h].type = type;
            tab[h].parent = parent;
            last_handle = h;
            return h;
        }
    }
    return 0;
}

static handle_t *get(intptr_t h, int type) {
    if (h <= 0 || h >= MAXH || tab[h].type != type) return NULL;
    return &tab[h];
}

static void close_handle(int h) {
    for (int i = 1; i < MAXH; i++)
        if (tab[i].type != H_FREE && tab[i].parent == h) close_handle(i);
    handle_t *t = &tab[h];
    if (t->curl) curl_easy_cleanup(t->curl);
    free(t->proxy); free(t->bypass); free(t->proxy_user); free(t->proxy_pass); free(t->host); free(t->user); free(t->pass); free(t->cwd);
    free(t->items);
    memset(t, 0, sizeof *t);
}

/* Windows-style local path as Mono's MONO_IOMAP sees it: no drive letter, '/' separators. */
static char *local_path(const char *p) {
    if (p && ((p[0] | 32) >= 'a' && (p[0] | 32) <= 'z') && p[1] == ':') p += 2;
    char *r = dup_or_empty(p);
    for (char *c = r; *c; c++) if (*c == '\\') *c = '/';
    return r;
}

/* Absolute remote path of name against cwd, with "//", "." and ".." folded. */
static char *remote_path(const char *cwd, const char *name) {
    size_t n = strlen(cwd) + strlen(name) + 3;
    char *all = malloc(n), *out = malloc(n);
    snprintf(all, n, "%s/%s", name[0] == '/' ? "" : cwd, name);
    size_t len = 0;
    out[0] = 0;
    for (char *save, *part = strtok_r(all, "/", &save); part; part = strtok_r(NULL, "/", &save)) {
        if (!strcmp(part, ".")) continue;
        if (!strcmp(part, "..")) {
            while (len > 0 && out[len - 1] != '/') len--;
            if (len > 0) len--;
            out[len] = 0;
            continue;
        }
        len += sprintf(out + len, "/%s", part);
    }
    if (len == 0) strcpy(out, "/");
    free(all);
    return out;
}

/* ftp URL for an absolute remote path; "%2F" makes curl's single CWD absolute. */
static char *make_url(handle_t *c, const char *path, int dir) {
    size_t n = strlen(c->host) + strlen(path) * 3 + 40;
    char *u = malloc(n);
    int k = snprintf(u, n, "ftp://%s:%d/%%2F", c->host, c->port);
    for (const char *p = path + 1; *p; p++) {
        unsigned char ch = *p;
        if ((ch >= 'a' && ch <= 'z') || (ch >= 'A' && ch <= 'Z') || (ch >= '0' && ch <= '9') ||
            strchr("-._~/", ch))
            u[k++] = ch;
        else
            k += sprintf(u + k, "%%%02X", ch);
    }
    if (dir && u[k - 1] != '/') u[k++] = '/';
    u[k] = 0;
    return u;
}

/* Resets the session's easy handle (the open connection stays in its cache) for one request. */
static void prepare(handle_t *c, const char *url) {
    CURL *cu = c->curl;
    handle_t *inet = &tab[c->parent];
    curl_easy_reset(cu);
    curl_easy_setopt(cu, CURLOPT_URL, url);
    curl_easy_setopt(cu, CURLOPT_USERNAME, c->user);
    curl_easy_setopt(cu, CURLOPT_PASSWORD, c->pass);
    curl_easy_setopt(cu, CURLOPT_NOSIGNAL, 1L);
    curl_easy_setopt(cu, CURLOPT_CONNECTTIMEOUT, 30L);
    curl_easy_setopt(cu, CURLOPT_SERVER_RESPONSE_TIMEOUT, 60L);
    curl_easy_setopt(cu, CURLOPT_FTP_FILEMETHOD, (long)CURLFTPMETHOD_SINGLECWD);
    curl_easy_setopt(cu, CURLOPT_FTP_USE_EPSV, 0L); /* PASV and PORT, as WinINet */
    curl_easy_setopt(cu, CURLOPT_FTP_USE_EPRT, 0L);
    if (!c->passive) curl_easy_setopt(cu, CURLOPT_FTPPORT, "-");
    if (inet->proxy && *inet->proxy) {
        /* A named proxy carries the FTP session through an HTTP CONNECT tunnel; the bypass
           list is comma separated, as curl's no-proxy list. */
        const char *p = strstr(inet->proxy, "ftp=");
        char proxy[512];
        snprintf(proxy, sizeof proxy, "%s", p ? p + 4 : inet->proxy);
        proxy[strcspn(proxy, " ;")] = 0;
        curl_easy_setopt(cu, CURLOPT_PROXY, proxy);
        curl_easy_setopt(cu, CURLOPT_HTTPPROXYTUNNEL, 1L);
        curl_easy_setopt(cu, CURLOPT_NOPROXY, inet->bypass ? inet->bypass : "");
        if (inet->proxy_user && *inet->proxy_user) {
            curl_easy_setopt(cu, CURLOPT_PROXYUSERNAME, inet->proxy_user);
            curl_easy_setopt(cu, CURLOPT_PROXYPASSWORD, inet->proxy_pass ? inet->proxy_pass : "");
        }
    }
}

/* The session of a find handle still open: as in WinINet, no other FTP operation runs on it until
   that handle is closed. */
static int busy(int hConnect) {
    for (int i = 1; i < MAXH; i++)
        if (tab[i].type == H_FIND && tab[i].parent == hConnect) return 1;
    return 0;
}

static int curl_error(CURLcode rc) {
    switch (rc) {
    case CURLE_OK: return 0;
    case CURLE_COULDNT_RESOLVE_HOST: case CURLE_COULDNT_RESOLVE_PROXY: return ERROR_INTERNET_NAME_NOT_RESOLVED;
    case CURLE_COULDNT_CONNECT: return ERROR_INTERNET_CANNOT_CONNECT;
    case CURLE_OPERATION_TIMEDOUT: return ERROR_INTERNET_TIMEOUT;
    case CURLE_LOGIN_DENIED: return ERROR_INTERNET_INCORRECT_PASSWORD;
    case CURLE_REMOTE_FILE_NOT_FOUND: case CURLE_FTP_COULDNT_RETR_FILE: return ERROR_FILE_NOT_FOUND;
    case CURLE_GOT_NOTHING: case CURLE_SEND_ERROR: case CURLE_RECV_ERROR: return ERROR_INTERNET_CONNECTION_ABORTED;
    default: return ERROR_INTERNET_EXTENDED_ERROR;
    }
}

/* Ends an entry point: sets the last-error value (errno) as the very last step. */
static int finish(int result, int err) {
    pthread_mutex_unlock(&lock);
    errno = err;
    return result;
}

static void init(void) {
    static int done;
    if (!done) { curl_global_init(CURL_GLOBAL_DEFAULT); done = 1; }
}

int InternetOpenA(const char *agent, int accessType, const char *proxy, const char *bypass, int flags) {
    (void)agent; (void)flags;
    pthread_mutex_lock(&lock);
    init();
    int h = new_handle(H_INET, 0);
    if (!h) return finish(0, ERROR_INTERNET_EXTENDED_ERROR);
    if (accessType == INTERNET_OPEN_TYPE_PROXY) {
        tab[h].proxy = dup_or_empty(proxy);
        tab[h].bypass = dup_or_empty(bypass);
    }
    return finish(h, 0);
}

/* The proxy's user name and password (the options a named proxy asks for), kept on the internet
   handle for the sessions opened from it. */
int InternetSetOptionA(int hInternet, int option, const char *buffer, int length) {
    pthread_mutex_lock(&lock);
    handle_t *i = get(hInternet, H_INET);
    if (!i) return finish(0, ERROR_INVALID_HANDLE);
    char **field = option == INTERNET_OPTION_PROXY_USERNAME ? &i->proxy_user
                 : option == INTERNET_OPTION_PROXY_PASSWORD ? &i->proxy_pass : NULL;
    if (!field) return finish(0, ERROR_INVALID_PARAMETER);
    free(*field);
    *field = strndup(buffer ? buffer : "", length > 0 ? (size_t)length : 0);
    return finish(1, 0);
}

int InternetConnectA(int hInternet, const char *server, int port, const char *user, const char *pass,
                     int service, int flags, int context) {
    (void)service; (void)context;
    pthread_mutex_lock(&lock);
    if (!get(hInternet, H_INET)) return finish(0, ERROR_INVALID_HANDLE);
    int h = new_handle(H_CONN, hInternet);
    if (!h) return finish(0, ERROR_INTERNET_EXTENDED_ERROR);
    handle_t *c = &tab[h];
    c->curl = curl_easy_init();
    c->host = dup_or_empty(server);
    c->port = port ? port : 21;
    c->user = strdup(user && *user ? user : "anonymous");
    c->pass = dup_or_empty(pass);
    c->passive = (flags & INTERNET_FLAG_PASSIVE) != 0;
    c->cwd = strdup("/");
    /* As WinINet does for FTP, connect and log in now. */
    char *url = make_url(c, "/", 1);
    prepare(c, url);
    curl_easy_setopt(c->curl, CURLOPT_NOBODY, 1L);
    CURLcode rc = curl_easy_perform(c->curl);
    free(url);
    if (rc != CURLE_OK) {
        close_handle(h);
        return finish(0, curl_error(rc));
    }
    char *entry = NULL;
    if (curl_easy_getinfo(c->curl, CURLINFO_FTP_ENTRY_PATH, &entry) == CURLE_OK && entry && *entry) {
        free(c->cwd);
        c->cwd = remote_path("/", entry);
    }
    return finish(h, 0);
}

int InternetCloseHandle(int h) {
    pthread_mutex_lock(&lock);
    if (h <= 0 || h >= MAXH || tab[h].type == H_FREE) return finish(0, ERROR_INVALID_HANDLE);
    close_handle(h);
    return finish(1, 0);
}

int FtpSetCurrentDirectoryA(int hConnect, const char *dir) {
    pthread_mutex_lock(&lock);
    handle_t *c = get(hConnect, H_CONN);
    if (!c) return finish(0, ERROR_INVALID_HANDLE);
    if (busy(hConnect)) return finish(0, ERROR_FTP_TRANSFER_IN_PROGRESS);
    char *path = remote_path(c->cwd, dir ? dir : "");
    char *url = make_url(c, path, 1);
    prepare(c, url);
    curl_easy_setopt(c->curl, CURLOPT_NOBODY, 1L);
    CURLcode rc = curl_easy_perform(c->curl);
    free(url);
    if (rc != CURLE_OK) { free(path); return finish(0, curl_error(rc)); }
    free(c->cwd);
    c->cwd = path;
    return finish(1, 0);
}

static size_t write_file(char *data, size_t size, size_t n, void *f) { return fwrite(data, size, n, f); }

int FtpGetFileA(int hConnect, const char *remote, const char *local, int failIfExists, int attributes,
                int flags, int *context) {
    (void)attributes; (void)context;
    pthread_mutex_lock(&lock);
    handle_t *c = get(hConnect, H_CONN);
    if (!c) return finish(0, ERROR_INVALID_HANDLE);
    if (busy(hConnect)) return finish(0, ERROR_FTP_TRANSFER_IN_PROGRESS);
    char *lp = local_path(local);
    if (failIfExists && access(lp, F_OK) == 0) { free(lp); return finish(0, ERROR_FILE_EXISTS); }
    FILE *f = fopen(lp, "wb");
    if (!f) {
        int e = errno == ENOENT ? ERROR_PATH_NOT_FOUND : ERROR_ACCESS_DENIED;
        free(lp);
        return finish(0, e);
    }
    char *path = remote_path(c->cwd, remote ? remote : "");
    char *url = make_url(c, path, 0);
    prepare(c, url);
    curl_easy_setopt(c->curl, CURLOPT_WRITEFUNCTION, write_file);
    curl_easy_setopt(c->curl, CURLOPT_WRITEDATA, f);
    if ((flags & 3) == FTP_TRANSFER_TYPE_ASCII) curl_easy_setopt(c->curl, CURLOPT_TRANSFERTEXT, 1L);
    CURLcode rc = curl_easy_perform(c->curl);
    fclose(f);
    if (rc != CURLE_OK) unlink(lp);
    free(url); free(path); free(lp);
    return finish(rc == CURLE_OK, curl_error(rc));
}

int FtpPutFileA(int hConnect, const char *local, const char *remote, int flags, int context) {
    (void)context;
    pthread_mutex_lock(&lock);
    handle_t *c = get(hConnect, H_CONN);
    if (!c) return finish(0, ERROR_INVALID_HANDLE);
    if (busy(hConnect)) return finish(0, ERROR_FTP_TRANSFER_IN_PROGRESS);
    char *lp = local_path(local);
    FILE *f = fopen(lp, "rb");
    free(lp);
    if (!f) return finish(0, errno == ENOENT ? ERROR_FILE_NOT_FOUND : ERROR_ACCESS_DENIED);
    char *path = remote_path(c->cwd, remote ? remote : "");
    char *url = make_url(c, path, 0);
    prepare(c, url);
    curl_easy_setopt(c->curl, CURLOPT_UPLOAD, 1L);
    curl_easy_setopt(c->curl, CURLOPT_READDATA, f);
    if ((flags & 3) == FTP_TRANSFER_TYPE_ASCII) curl_easy_setopt(c->curl, CURLOPT_TRANSFERTEXT, 1L);
    CURLcode rc = curl_easy_perform(c->curl);
    fclose(f);
    free(url); free(path);
    return finish(rc == CURLE_OK, curl_error(rc));
}

int FtpDeleteFileA(int hConnect, const char *name) {
    pthread_mutex_lock(&lock);
    handle_t *c = get(hConnect, H_CONN);
    if (!c) return finish(0, ERROR_INVALID_HANDLE);
    if (busy(hConnect)) return finish(0, ERROR_FTP_TRANSFER_IN_PROGRESS);
    char *path = remote_path(c->cwd, name ? name : "");
    char *cmd = malloc(strlen(path) + 6);
    sprintf(cmd, "DELE %s", path);
    struct curl_slist *quote = curl_slist_append(NULL, cmd);
    char *url = make_url(c, "/", 1);
    prepare(c, url);
    curl_easy_setopt(c->curl, CURLOPT_QUOTE, quote);
    curl_easy_setopt(c->curl, CURLOPT_NOBODY, 1L);
    CURLcode rc = curl_easy_perform(c->curl);
    long code = 0;
    curl_easy_getinfo(c->curl, CURLINFO_RESPONSE_CODE, &code);
    curl_slist_free_all(quote);
    free(url); free(cmd); free(path);
    int err = rc == CURLE_QUOTE_ERROR && code == 550 ? ERROR_FILE_NOT_FOUND : curl_error(rc);
    return finish(rc == CURLE_OK, err);
}

typedef struct { char *data; size_t len; } buffer_t;

static size_t write_buffer(char *data, size_t size, size_t n, void *b) {
    buffer_t *buf = b;
    char *p = realloc(buf->data, buf->len + size * n + 1);
    if (!p) return 0;
    memcpy(p + buf->len, data, size * n);
    buf->data = p;
    buf->len += size * n;
    p[buf->len] = 0;
    return size * n;
}

/* One line of a unix-style LIST answer: "perms links owner group size month day time name". */
static int parse_line(char *line, WIN32_FIND_DATAA *fd) {
    char *field[8], *p = line;
    memset(fd, 0, sizeof *fd);
    if (!strncmp(line, "total ", 6)) return 0;
    int i;
    for (i = 0; i < 8; i++) {
        while (*p == ' ' || *p == '\t') p++;
        if (!*p) break;
        field[i] = p;
        while (*p && *p != ' ' && *p != '\t') p++;
    }
    if (i == 8 && strchr("-dlcbps", line[0])) {
        while (*p == ' ' || *p == '\t') p++;
        if (line[0] == 'l') { char *arrow = strstr(p, " -> "); if (arrow) *arrow = 0; }
        unsigned long long size = strtoull(field[4], NULL, 10);
        fd->nFileSizeLow = (uint32_t)size;
        fd->nFileSizeHigh = (uint32_t)(size >> 32);
        fd->dwFileAttributes = line[0] == 'd' ? FILE_ATTRIBUTE_DIRECTORY : FILE_ATTRIBUTE_NORMAL;
    } else {
        p = line;
        fd->dwFileAttributes = FILE_ATTRIBUTE_NORMAL;
    }
    if (!*p || !strcmp(p, ".") || !strcmp(p, "..")) return 0;
    snprintf(fd->cFileName, sizeof fd->cFileName, "%s", p);
    return 1;
}

/* Windows wildcards: "*" and "*.*" match every name; otherwise a shell pattern. */
static int matches(const char *pattern, const char *name) {
    if (!*pattern || !strcmp(pattern, "*") || !strcmp(pattern, "*.*")) return 1;
    return fnmatch(pattern, name, 0) == 0;
}

intptr_t FtpFindFirstFileA(intptr_t hConnect, const char *search, WIN32_FIND_DATAA *data, int flags,
                           intptr_t context) {
    (void)flags; (void)context;
    pthread_mutex_lock(&lock);
    handle_t *c = get(hConnect, H_CONN);
    if (!c) return finish(0, ERROR_INVALID_HANDLE);
    if (busy((int)hConnect)) return finish(0, ERROR_FTP_TRANSFER_IN_PROGRESS);
    /* The search string may carry a folder before the pattern. */
    const char *s = search ? search : "";
    const char *slash = strrchr(s, '/');
    const char *pattern = slash ? slash + 1 : s;
    char *dirpart = strndup(s, slash ? (size_t)(slash - s + 1) : 0);
    char *path = remote_path(c->cwd, dirpart);
    char *url = make_url(c, path, 1);
    free(dirpart); free(path);
    buffer_t buf = {0};
    prepare(c, url);
    curl_easy_setopt(c->curl, CURLOPT_WRITEFUNCTION, write_buffer);
    curl_easy_setopt(c->curl, CURLOPT_WRITEDATA, &buf);
    CURLcode rc = curl_easy_perform(c->curl);
    free(url);
    if (rc != CURLE_OK) { free(buf.data); return finish(0, curl_error(rc)); }
    int h = new_handle(H_FIND, (int)hConnect);
    if (!h) { free(buf.data); return finish(0, ERROR_INTERNET_EXTENDED_ERROR); }
    handle_t *f = &tab[h];
    char *save;
    for (char *line = buf.data ? strtok_r(buf.data, "\r\n", &save) : NULL; line; line = strtok_r(NULL, "\r\n", &save)) {
        WIN32_FIND_DATAA fd;
        if (!parse_line(line, &fd) || !matches(pattern, fd.cFileName)) continue;
        f->items = realloc(f->items, (f->count + 1) * sizeof fd);
        f->items[f->count++] = fd;
    }
    free(buf.data);
    if (f->count == 0) { close_handle(h); return finish(0, ERROR_NO_MORE_FILES); }
    *data = f->items[0];
    f->next = 1;
    return finish(h, 0);
}

int InternetFindNextFileA(intptr_t hFind, WIN32_FIND_DATAA *data) {
    pthread_mutex_lock(&lock);
    handle_t *f = get(hFind, H_FIND);
    if (!f) return finish(0, ERROR_INVALID_HANDLE);
    if (f->next >= f->count) return finish(0, ERROR_NO_MORE_FILES);
    *data = f->items[f->next++];
    return finish(1, 0);
}

/* Text of value NAME in Mono's registry file of HKCU\eSettings+ (values.xml), or "" */
static void reg_value(const char *xml, const char *name, char *out, size_t n) {
    char key[64];
    const char *p, *q;
    out[0] = 0;
    snprintf(key, sizeof key, "name=\"%s\"", name);
    if (!(p = strstr(xml, key)) || !(p = strchr(p, '>')) || p[-1] == '/' || !(q = strchr(++p, '<'))) return;
    snprintf(out, n, "%.*s", (int)(q - p), p);
}

/* Asked at every start before the update check and before the PID import. Here the Internet is
 * the web stand-in, reached as the program's proxy: with Proxy="True" in HKCU\eSettings+ the
 * machine counts as connected only while urlProxy:portProxy accepts a connection; otherwise it is
 * always "connected by LAN". */
int InternetGetConnectedState(int *flags, int reserved) {
    char path[1024], xml[8192] = "", proxy[16], url[256], port[16], target[300];
    const char *dir = getenv("MONO_REGISTRY_PATH"), *home = getenv("HOME");
    int connected = 1;
    FILE *f;
    (void)reserved;
    if (dir) snprintf(path, sizeof path, "%s/CurrentUser/esettings+/values.xml", dir);
    else snprintf(path, sizeof path, "%s/.mono/registry/CurrentUser/esettings+/values.xml", home ? home : "");
    if ((f = fopen(path, "r"))) { xml[fread(xml, 1, sizeof xml - 1, f)] = 0; fclose(f); }
    reg_value(xml, "Proxy", proxy, sizeof proxy);
    if (strcasecmp(proxy, "True") == 0) {
        CURL *c = curl_easy_init();
        reg_value(xml, "urlProxy", url, sizeof url);
        reg_value(xml, "portProxy", port, sizeof port);
        snprintf(target, sizeof target, "http://%s:%s/", url, port);
        curl_easy_setopt(c, CURLOPT_URL, target);
        curl_easy_setopt(c, CURLOPT_CONNECT_ONLY, 1L);
        curl_easy_setopt(c, CURLOPT_CONNECTTIMEOUT, 3L);
        connected = curl_easy_perform(c) == CURLE_OK;
        curl_easy_cleanup(c);
    }
    if (flags) *flags = connected ? 0x02 : 0; /* INTERNET_CONNECTION_LAN */
    errno = 0;
    return connected;
}
