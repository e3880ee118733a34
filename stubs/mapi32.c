/* Stand-in for the desktop mail client behind Simple MAPI (mapi32): Mono loads this library for
   MAPI32.DLL. Each message it is given is written into a folder of the outbox (the environment's
   SOLVADEX_OUTBOX, else /tmp/solvadex-outbox): message.txt with the subject and body, and a copy
   of each attachment. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>

typedef struct {
    uint32_t ulReserved, flFlags;
    int32_t nPosition;
    char *lpszPathName, *lpszFileName;
    void *lpFileType;
} MapiFileDesc;

typedef struct {
    uint32_t ulReserved;
    char *lpszSubject, *lpszNoteText, *lpszMessageType, *lpszDateReceived, *lpszConversationID;
    uint32_t flFlags;
    void *lpOriginator;
    uint32_t nRecipCount;
    void *lpRecips;
    uint32_t nFileCount;
    MapiFileDesc *lpFiles;
} MapiMessage;

#define MAPI_E_FAILURE 2
#define MAPI_E_ATTACHMENT_NOT_FOUND 11

static int copy_file(const char *from, const char *to)
{
    FILE *in = fopen(from, "rb"), *out;
    char buf[65536];
    size_t n;
    if (!in) return -1;
    out = fopen(to, "wb");
    if (!out) { fclose(in); return -1; }
    while ((n = fread(buf, 1, sizeof buf, in)) > 0) fwrite(buf, 1, n, out);
    fclose(in);
    return fclose(out);
}

uint32_t MAPISendMail(void *session, void *ui, MapiMessage *msg, uint32_t flags, uint32_t reserved)
{
    const char *outbox = getenv("SOLVADEX_OUTBOX");
    char dir[4096], path[8192];
    static int count = 0;
    FILE *f;
    uint32_t i;
    if (!outbox || !*outbox) outbox = "/tmp/solvadex-outbox";
    mkdir(outbox, 0777);
    snprintf(dir, sizeof dir, "%s/%ld-%d-%d", outbox, (long)time(NULL), (int)getpid(), ++count);
    if (mkdir(dir, 0777) != 0) return MAPI_E_FAILURE;
    snprintf(path, sizeof path, "%s/message.txt", dir);
    if (!(f = fopen(path, "w"))) return MAPI_E_FAILURE;
    fprintf(f, "Subject: %s\n\n%s\n", msg->lpszSubject ? msg->lpszSubject : "", msg->lpszNoteText ? msg->lpszNoteText : "");
    fclose(f);
    for (i = 0; i < msg->nFileCount; i++) {
        const char *name = msg->lpFiles[i].lpszFileName;
        if (!name || !*name) name = strrchr(msg->lpFiles[i].lpszPathName, '/') ? strrchr(msg->lpFiles[i].lpszPathName, '/') + 1 : msg->lpFiles[i].lpszPathName;
        snprintf(path, sizeof path, "%s/%s", dir, name);
        if (copy_file(msg->lpFiles[i].lpszPathName, path) != 0) return MAPI_E_ATTACHMENT_NOT_FOUND;
    }
    return 0;
}
