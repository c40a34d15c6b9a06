/* Stand-in for sevFTP10.dll, a Windows FTP library that can't be had here, built into
   libsevFTP10.so beside the program, where Mono looks for "sevFTP10.dll". It has only the nine
   functions that bas_SEVFTP's Upload_FTP and Download_FTP call, and does the FTP through libcurl.
   A session is a curl handle, kept open between calls, and the folder that FTPChangeDir chose.
   Transfers are binary. */
#include <curl/curl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAX_SESSIONS 16

static struct session { CURL *curl; char base[512]; char dir[512]; } sessions[MAX_SESSIONS];
static long status_code;
static char status_msg[CURL_ERROR_SIZE] = "";

static struct session *find(short h)
{
    return (h > 0 && h <= MAX_SESSIONS && sessions[h - 1].curl) ? &sessions[h - 1] : NULL;
}

/* Runs one request on the session's connection, for url, after the quoted commands; keeps the
   last reply's code and text. Returns 1 on success, else 0. */
static short run(struct session *s, const char *url, struct curl_slist *quote, int nobody)
{
    CURLcode rc;
    curl_easy_setopt(s->curl, CURLOPT_URL, url);
    curl_easy_setopt(s->curl, CURLOPT_QUOTE, quote);
    curl_easy_setopt(s->curl, CURLOPT_NOBODY, (long)nobody);
    curl_easy_setopt(s->curl, CURLOPT_ERRORBUFFER, status_msg);
    status_msg[0] = 0;
    rc = curl_easy_perform(s->curl);
    curl_easy_getinfo(s->curl, CURLINFO_RESPONSE_CODE, &status_code);
    if (!status_msg[0]) strncpy(status_msg, curl_easy_strerror(rc), sizeof status_msg - 1);
    curl_easy_setopt(s->curl, CURLOPT_QUOTE, NULL);
    curl_easy_setopt(s->curl, CURLOPT_UPLOAD, 0L);
    curl_easy_setopt(s->curl, CURLOPT_READDATA, NULL);
    curl_easy_setopt(s->curl, CURLOPT_WRITEFUNCTION, NULL);
    curl_easy_setopt(s->curl, CURLOPT_WRITEDATA, NULL);
    return rc == CURLE_OK;
}

/* The URL of name in the session's folder: an absolute folder is written with %2F, so that curl
   starts from the server's root rather than the login folder. */
static void url_of(struct session *s, const char *dir, const char *name, char *url, size_t size)
{
    snprintf(url, size, "%s%s%s%s%s", s->base, dir[0] == '/' ? "%2F" : "", dir[0] == '/' ? dir + 1 : dir,
             dir[0] && dir[strlen(dir) - 1] != '/' ? "/" : "", name);
}

/* The name as a path for a quoted command, which runs in the login folder. */
static void path_of(struct session *s, const char *name, char *path, size_t size)
{
    snprintf(path, size, "%s%s%s", s->dir, s->dir[0] ? "/" : "", name);
}

short FTPConnect(const char *sServer, const char *sUser, const char *sPassword, short nPort)
{
    int i;
    for (i = 0; i < MAX_SESSIONS && sessions[i].curl; i++) ;
    if (i == MAX_SESSIONS) return 0;
    sessions[i].curl = curl_easy_init();
    snprintf(sessions[i].base, sizeof sessions[i].base, "ftp://%s:%d/", sServer, nPort);
    sessions[i].dir[0] = 0;
    curl_easy_setopt(sessions[i].curl, CURLOPT_USERNAME, sUser);
    curl_easy_setopt(sessions[i].curl, CURLOPT_PASSWORD, sPassword);
    if (!run(&sessions[i], sessions[i].base, NULL, 1)) {
        curl_easy_cleanup(sessions[i].curl);
        sessions[i].curl = NULL;
        return 0;
    }
    return (short)(i + 1);
}

void FTPQuit(short hSocket)
{
    struct session *s = find(hSocket);
    if (s) {
        curl_easy_cleanup(s->curl);
        s->curl = NULL;
    }
}

short FTPStatusCode(void)
{
    return (short)status_code;
}

char *FTPStatusMsg(void)
{
    return strdup(status_msg);
}

short FTPChangeDir(short hSocket, const char *sRemoteDir)
{
    struct session *s = find(hSocket);
    char dir[512], url[1024];
    if (!s) return 0;
    if (sRemoteDir[0] == '/') snprintf(dir, sizeof dir, "%s", sRemoteDir);
    else path_of(s, sRemoteDir, dir, sizeof dir);
    url_of(s, dir, "", url, sizeof url);
    if (!run(s, url, NULL, 1)) return 0;
    strcpy(s->dir, dir);
    return 1;
}

short FTPFileUpload(short hSocket, short hStatus, const char *sServer, const char *sRemoteFile, const char *sLocalFile, short nTransferMode)
{
    struct session *s = find(hSocket);
    char url[1024];
    FILE *f;
    short ok;
    if (!s) return 0;
    if (!(f = fopen(sLocalFile, "rb"))) {
        snprintf(status_msg, sizeof status_msg, "%s: not found", sLocalFile);
        return 0;
    }
    url_of(s, s->dir, sRemoteFile, url, sizeof url);
    curl_easy_setopt(s->curl, CURLOPT_UPLOAD, 1L);
    curl_easy_setopt(s->curl, CURLOPT_READDATA, f);
    ok = run(s, url, NULL, 0);
    fclose(f);
    return ok;
}

/* Opens the local file only when the first data arrives, so a failed download leaves it as it was. */
struct target { const char *name; FILE *f; };

static size_t write_part(char *data, size_t size, size_t count, void *user)
{
    struct target *t = user;
    if (!t->f && !(t->f = fopen(t->name, "wb"))) return 0;
    return fwrite(data, size, count, t->f);
}

short FTPFileDownload(short hSocket, short hStatus, const char *sServer, const char *sRemoteFile, const char *sLocalFile, short nTransferMode)
{
    struct session *s = find(hSocket);
    struct target t = { sLocalFile, NULL };
    char url[1024];
    short ok;
    if (!s) return 0;
    url_of(s, s->dir, sRemoteFile, url, sizeof url);
    curl_easy_setopt(s->curl, CURLOPT_WRITEFUNCTION, write_part);
    curl_easy_setopt(s->curl, CURLOPT_WRITEDATA, &t);
    ok = run(s, url, NULL, 0);
    if (ok && !t.f) t.f = fopen(sLocalFile, "wb");
    if (t.f) fclose(t.f);
    return ok;
}

/* Sends the quoted commands, each "VERB " and a path, in the login folder. */
static short command(short hSocket, const char *verb1, const char *name1, const char *verb2, const char *name2)
{
    struct session *s = find(hSocket);
    struct curl_slist *quote = NULL;
    char line[1100], path[1024];
    short ok;
    if (!s) return 0;
    path_of(s, name1, path, sizeof path);
    snprintf(line, sizeof line, "%s %s", verb1, path);
    quote = curl_slist_append(quote, line);
    if (verb2) {
        path_of(s, name2, path, sizeof path);
        snprintf(line, sizeof line, "%s %s", verb2, path);
        quote = curl_slist_append(quote, line);
    }
    ok = run(s, s->base, quote, 1);
    curl_slist_free_all(quote);
    return ok;
}

short FTPFileDelete(short hSocket, const char *sRemoteFile)
{
    return command(hSocket, "DELE", sRemoteFile, NULL, NULL);
}

short FTPFileRename(short hSocket, const char *sOldFile, const char *sNewFile)
{
    return command(hSocket, "RNFR", sOldFile, "RNTO", sNewFile);
}
