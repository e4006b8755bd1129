/* Stand-in for the phone's coredll window manager (Windows CE), which this machine lacks: the nine calls
   that TFDetachSvc declares and the two that the soft-key programs declare, over one table of top-level
   windows that all processes share. The table is the file $COREDLL_WINDOWS (else /tmp/coredll-windows),
   in z-order, topmost first; the windows of a process that has ended are dropped. AddWindow is how a
   stand-in such as manila.exe or MessageWindow opens one. A message is posted to a window that has a
   text as one line "msg wparam lparam" to the MessageWindow stand-in's FIFO, $TMPDIR (else /tmp)/text. */
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/file.h>
#include <unistd.h>

#define MAX_WINDOWS 256
#define DESKTOP ((intptr_t)1)
#define GW_HWNDFIRST 0
#define GW_HWNDNEXT 2

typedef struct { intptr_t hwnd; unsigned pid; int visible; char cls[64], text[64]; } Window;
typedef struct { intptr_t foreground, last; int count; Window win[MAX_WINDOWS]; } Table;

static Table table;

static int alive(unsigned pid)
{
    char path[64], stat[512], *end;
    FILE *f;
    size_t n;
    snprintf(path, sizeof path, "/proc/%u/stat", pid);
    if (!(f = fopen(path, "r"))) return 0;
    n = fread(stat, 1, sizeof stat - 1, f);
    fclose(f);
    stat[n] = 0;
    end = strrchr(stat, ')');
    return end && end[1] == ' ' && end[2] != 'Z' && end[2] != 'X';
}

/* Locks the shared table and reads it into `table`, less the windows of ended processes. */
static int lock_table(void)
{
    const char *path = getenv("COREDLL_WINDOWS");
    int fd = open(path && *path ? path : "/tmp/coredll-windows", O_RDWR | O_CREAT, 0666), i, n = 0;
    flock(fd, LOCK_EX);
    memset(&table, 0, sizeof table);
    if (read(fd, &table, sizeof table) != (ssize_t)sizeof table) memset(&table, 0, sizeof table);
    for (i = 0; i < table.count; i++)
        if (alive(table.win[i].pid)) table.win[n++] = table.win[i];
    table.count = n;
    return fd;
}

static void unlock_table(int fd)
{
    if (pwrite(fd, &table, sizeof table, 0) != (ssize_t)sizeof table) perror("coredll");
    close(fd);
}

static int find(intptr_t hwnd)
{
    int i;
    for (i = 0; i < table.count; i++)
        if (table.win[i].hwnd == hwnd) return i;
    return -1;
}

static void to_top(int i)
{
    Window w = table.win[i];
    memmove(&table.win[1], &table.win[0], i * sizeof w);
    table.win[0] = w;
}

intptr_t AddWindow(const char *cls, const char *text, int visible)
{
    int fd = lock_table();
    intptr_t hwnd = 0;
    if (table.count < MAX_WINDOWS) {
        Window *w = &table.win[table.count++];
        hwnd = w->hwnd = (table.last > DESKTOP ? table.last : DESKTOP) + 1;
        table.last = hwnd;
        w->pid = (unsigned)getpid();
        w->visible = visible;
        snprintf(w->cls, sizeof w->cls, "%s", cls);
        snprintf(w->text, sizeof w->text, "%s", text);
        to_top(table.count - 1);
    }
    unlock_table(fd);
    return hwnd;
}

int ShowWindow(intptr_t hwnd, int cmd)
{
    int fd = lock_table(), i = find(hwnd), was = 0;
    if (i >= 0) {
        was = table.win[i].visible;
        table.win[i].visible = cmd != 0; /* SW_HIDE is 0; every other command shows */
    }
    unlock_table(fd);
    return was;
}

intptr_t GetDesktopWindow(void)
{
    return DESKTOP;
}

int BringWindowToTop(intptr_t hwnd)
{
    int fd = lock_table(), i = find(hwnd);
    if (i >= 0) to_top(i);
    unlock_table(fd);
    return i >= 0;
}

int SetForegroundWindow(intptr_t hwnd)
{
    int fd = lock_table(), i = find(hwnd);
    if (i >= 0) to_top(i);
    if (i >= 0 || hwnd == DESKTOP) table.foreground = hwnd;
    unlock_table(fd);
    return i >= 0 || hwnd == DESKTOP;
}

intptr_t GetForegroundWindow(void)
{
    int fd = lock_table();
    intptr_t hwnd = find(table.foreground) >= 0 ? table.foreground : DESKTOP;
    unlock_table(fd);
    return hwnd;
}

int GetWindowThreadProcessId(intptr_t hwnd, unsigned *pid)
{
    int fd = lock_table(), i = find(hwnd), owner = i >= 0 ? (int)table.win[i].pid : 0;
    if (i >= 0 && pid) *pid = table.win[i].pid;
    unlock_table(fd);
    return owner;
}

int GetClassName(intptr_t hwnd, char *buffer, int max)
{
    int fd = lock_table(), i = find(hwnd), n = 0;
    if (i >= 0 && max > 0) {
        n = (int)strlen(table.win[i].cls);
        if (n > max - 1) n = max - 1;
        memcpy(buffer, table.win[i].cls, n);
        buffer[n] = 0;
    }
    unlock_table(fd);
    return n;
}

intptr_t GetWindow(intptr_t hwnd, unsigned cmd)
{
    int fd = lock_table(), i = find(hwnd);
    intptr_t next = 0;
    if (cmd == GW_HWNDFIRST && table.count > 0) next = table.win[0].hwnd;
    if (cmd == GW_HWNDNEXT && i >= 0 && i + 1 < table.count) next = table.win[i + 1].hwnd;
    unlock_table(fd);
    return next;
}

int IsWindowVisible(intptr_t hwnd)
{
    int fd = lock_table(), i = find(hwnd), visible = i >= 0 && table.win[i].visible;
    unlock_table(fd);
    return visible;
}

intptr_t FindWindow(const char *cls, const char *text)
{
    int fd = lock_table(), i;
    intptr_t hwnd = 0;
    for (i = 0; i < table.count && !hwnd; i++)
        if ((!cls || !strcmp(cls, table.win[i].cls)) && (!text || !strcmp(text, table.win[i].text)))
            hwnd = table.win[i].hwnd;
    unlock_table(fd);
    return hwnd;
}

/* Writes without waiting: when nobody reads the FIFO, nothing is posted. */
int PostMessage(intptr_t hwnd, unsigned msg, intptr_t wparam, intptr_t lparam)
{
    const char *tmp = getenv("TMPDIR");
    char path[512] = "", line[96];
    int fd = lock_table(), i = find(hwnd), fifo, n, posted = 0;
    if (i >= 0 && table.win[i].text[0])
        snprintf(path, sizeof path, "%s/%s", tmp && *tmp ? tmp : "/tmp", table.win[i].text);
    unlock_table(fd);
    if (path[0] && (fifo = open(path, O_WRONLY | O_NONBLOCK)) >= 0) {
        n = snprintf(line, sizeof line, "%u %ld %ld\n", msg, (long)wparam, (long)lparam);
        posted = write(fifo, line, n) == n;
        close(fifo);
    }
    return posted;
}
