/* Stand-in for the Windows user32.dll functions that 003_PrivaVioNETTools calls. Built as
 * libuser32.so, which Mono loads for Lib "user32" and "user32.dll".
 * - SendMessage keeps a list view's extended style per window handle.
 * - GetWindowDC/ReleaseDC hand the window handle (an X11 window id under Mono) to GetPixel.
 * - FindWindowA/SendMessageA answer as the player's window ("Winamp v1.x") from the state file
 *   that the Winamp.exe stand-in (stubs/Winamp) and these messages change. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <sys/time.h>

/* ---- list view extended style ---- */
#define LVM_SETEXTENDEDLISTVIEWSTYLE 0x1036
#define LVM_GETEXTENDEDLISTVIEWSTYLE 0x1037
static struct { intptr_t hwnd; intptr_t style; } styles[256];
static int nstyles;

static intptr_t *style_of(intptr_t hwnd) {
    int i;
    for (i = 0; i < nstyles; i++) if (styles[i].hwnd == hwnd) return &styles[i].style;
    if (nstyles == 256) nstyles = 0;
    styles[nstyles].hwnd = hwnd; styles[nstyles].style = 0;
    return &styles[nstyles++].style;
}

intptr_t SendMessage(intptr_t hwnd, int msg, int wparam, intptr_t lparam) {
    intptr_t *s = style_of(hwnd), old = *s;
    if (msg == LVM_GETEXTENDEDLISTVIEWSTYLE) return old;
    if (msg == LVM_SETEXTENDEDLISTVIEWSTYLE) {
        intptr_t mask = wparam ? wparam : ~(intptr_t)0;   /* mask 0 changes every bit */
        *s = (old & ~mask) | (lparam & mask);
        return old;
    }
    return 0;
}

int GetWindowDC(int hwnd) { return hwnd; }
int ReleaseDC(int hwnd, int hdc) { return 1; }

/* ---- the player's window ---- */
#define WINAMP_HWND 0x57A
#define WM_COMMAND 0x111
#define WM_USER 0x400
enum { OPEN, STATUS, VOLUME, BALANCE, EQSEL, LENGTH, POS, STARTED, TRACKS, EQ, NKEYS = EQ + 11 };
static const char *names[NKEYS] = { "open", "status", "volume", "balance", "eqsel", "length", "pos",
    "started", "tracks", "eq0", "eq1", "eq2", "eq3", "eq4", "eq5", "eq6", "eq7", "eq8", "eq9", "preamp" };

static void state_path(char *p, size_t n) {
    const char *t = getenv("TMPDIR");
    snprintf(p, n, "%s/winamp-standin.state", t && *t ? t : "/tmp");
}

/* Reads name=value lines; the file line is kept as it is. */
static void load(long long *v, char *file) {
    char p[1024], line[2048];
    int i;
    FILE *f;
    memset(v, 0, sizeof(long long) * NKEYS);
    file[0] = 0;
    state_path(p, sizeof p);
    if (!(f = fopen(p, "r"))) return;
    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\n")] = 0;
        if (strncmp(line, "file=", 5) == 0) { strcpy(file, line + 5); continue; }
        for (i = 0; i < NKEYS; i++) {
            size_t l = strlen(names[i]);
            if (strncmp(line, names[i], l) == 0 && line[l] == '=') v[i] = atoll(line + l + 1);
        }
    }
    fclose(f);
}

static void save(long long *v, const char *file) {
    char p[1024];
    int i;
    FILE *f;
    state_path(p, sizeof p);
    if (!(f = fopen(p, "w"))) return;
    for (i = 0; i < NKEYS; i++) fprintf(f, "%s=%lld\n", names[i], v[i]);
    fprintf(f, "file=%s\n", file);
    fclose(f);
}

static long long now_ms(void) {
    struct timeval tv;
    gettimeofday(&tv, NULL);
    return tv.tv_sec * 1000LL + tv.tv_usec / 1000;
}

/* Position in ms: the kept position plus the time played since the last start, up to the end. */
static long long position(long long *v) {
    long long p = v[POS] + (v[STATUS] == 1 ? now_ms() - v[STARTED] : 0);
    return p > v[LENGTH] * 1000 ? v[LENGTH] * 1000 : p;
}

int FindWindowA(const char *cls, const char *title) {
    long long v[NKEYS]; char file[1024];
    if (!cls || strcmp(cls, "Winamp v1.x") != 0) return 0;
    load(v, file);
    return v[OPEN] ? WINAMP_HWND : 0;
}

int SendMessageA(int hwnd, int msg, int wparam, int lparam) {
    long long v[NKEYS]; char file[1024]; int r = 0, changed = 1;
    if (hwnd != WINAMP_HWND) return 0;
    load(v, file);
    if (!v[OPEN]) return 0;
    if (msg == WM_COMMAND) {
        switch (wparam) {
        case 40045: if (v[TRACKS] > 0) { if (v[STATUS] != 1) v[STARTED] = now_ms(); v[STATUS] = 1; } break; /* play */
        case 40046: if (v[STATUS] == 1) { v[POS] = position(v); v[STATUS] = 3; }                              /* pause */
                    else if (v[STATUS] == 3) { v[STARTED] = now_ms(); v[STATUS] = 1; } break;
        case 40047: case 40147: v[STATUS] = 0; v[POS] = 0; break;                                             /* stop */
        case 40058: v[VOLUME] = v[VOLUME] + 3 > 255 ? 255 : v[VOLUME] + 3; break;
        case 40059: v[VOLUME] = v[VOLUME] - 3 < 0 ? 0 : v[VOLUME] - 3; break;
        case 40001: v[OPEN] = 0; v[STATUS] = 0; break;                                                         /* close */
        default: changed = 0;
        }
    } else if (msg == WM_USER) {
        switch (lparam) {
        case 0: r = 0x2091; changed = 0; break;                                        /* version 2.91 */
        case 101: v[TRACKS] = 0; v[STATUS] = 0; v[POS] = 0; v[LENGTH] = 0; file[0] = 0; break;
        case 104: r = (int)v[STATUS]; changed = 0; break;
        case 105: r = v[TRACKS] == 0 ? -1 : wparam == 1 ? (int)v[LENGTH] : (int)position(v); changed = 0; break;
        case 106: if (v[TRACKS] == 0 || wparam > v[LENGTH] * 1000) r = -1;
                  else { v[POS] = wparam; v[STARTED] = now_ms(); } break;
        case 122: if (wparam == -666) { r = (int)v[VOLUME]; changed = 0; } else v[VOLUME] = wparam; break;
        case 123: if (wparam == -666) { r = (int)v[BALANCE]; changed = 0; } else v[BALANCE] = wparam; break;
        case 127: if (wparam >= 0 && wparam <= 10) { v[EQSEL] = wparam; r = (int)v[EQ + wparam]; } break;
        case 128: v[EQ + v[EQSEL]] = wparam; break;
        default: changed = 0;
        }
    } else changed = 0;
    if (changed) save(v, file);
    return r;
}
