/* Stand-in for the Windows DLLs setupapi, cfgmgr32, kernel32 and user32, for use under Mono.
   Built into libsetupapi.so (libcfgmgr32/libkernel32/libuser32.so link to it). Devices come
   from devices.txt beside the library or from $WINSTUB_DEVICES; string resources of X.dll
   from X.dll.txt beside the library. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define API __attribute__((visibility("default")))
typedef uint16_t WCHAR;
typedef uint32_t DWORD;
typedef int BOOL;
typedef struct { uint32_t a; uint16_t b, c; uint8_t d[8]; } GUID;
typedef struct { GUID fmtid; DWORD pid; } DEVPROPKEY;
typedef struct { DWORD cbSize; GUID ClassGuid; DWORD DevInst; uintptr_t Reserved; } SP_DEVINFO_DATA;
typedef struct { int n; int inst[]; } Set; /* HDEVINFO: the devInsts it holds */

enum { CR_SUCCESS, CR_INVALID_DEVNODE = 5, CR_NO_SUCH_DEVINST = 13, CR_BUFFER_SMALL = 26,
       CR_NO_SUCH_VALUE = 37, CR_NO_SUCH_REGISTRY_KEY = 46 };
enum { ERROR_INVALID_DATA = 13, ERROR_INVALID_PARAMETER = 87, ERROR_INSUFFICIENT_BUFFER = 122, ERROR_MOD_NOT_FOUND = 126,
       ERROR_NO_MORE_ITEMS = 259, ERROR_INVALID_USER_BUFFER = 1784, ERROR_RESOURCE_TYPE_NOT_FOUND = 1813,
       ERROR_RESOURCE_NAME_NOT_FOUND = 1814 };
#define ERROR_INVALID_CLASS 0xE0000209
#define ERROR_NO_SUCH_DEVINST 0xE000020B

typedef struct { GUID guid; char *name, *desc, *line; } Class;
typedef struct { int cls, present, removed; char *id, *friendly, *desc, *hwids, *line; } Device;
static Class *cls; static int ncls;
static Device *dev; static int ndev; /* devInst = index + 1 */
static char loaded[4096];
static uint8_t val[16384]; static DWORD vlen; /* the value being served */

static BOOL fail(DWORD e) { errno = (int)e; return 0; }

static const char *dir(void) {
  static char d[4096]; Dl_info i;
  dladdr((void *)dir, &i); snprintf(d, sizeof d, "%s", i.dli_fname);
  char *s = strrchr(d, '/'); if (s) s[1] = 0; else d[0] = 0;
  return d;
}

static char *field(char **p) { char *f = *p, *s = strchr(f, '|'); if (s) { *s = 0; *p = s + 1; } else *p = f + strlen(f); return f; }

static void load(void) {
  char want[4096], buf[4096]; const char *e = getenv("WINSTUB_DEVICES");
  if (e && *e) snprintf(want, sizeof want, "%s", e); else snprintf(want, sizeof want, "%sdevices.txt", dir());
  if (!strcmp(want, loaded)) return;
  strcpy(loaded, want);
  for (int i = 0; i < ncls; i++) free(cls[i].line);
  for (int i = 0; i < ndev; i++) free(dev[i].line);
  ncls = ndev = 0;
  FILE *f = fopen(want, "r"); if (!f) return;
  while (fgets(buf, sizeof buf, f)) {
    buf[strcspn(buf, "\r\n")] = 0;
    if (buf[0] == '#' || !buf[0]) continue;
    char *line = strdup(buf), *p = line, *kind = field(&p);
    if (!strcmp(kind, "class")) {
      Class c = { .line = line }; GUID *g = &c.guid;
      sscanf(field(&p), "{%8x-%4hx-%4hx-%2hhx%2hhx-%2hhx%2hhx%2hhx%2hhx%2hhx%2hhx}", &g->a, &g->b, &g->c,
             &g->d[0], &g->d[1], &g->d[2], &g->d[3], &g->d[4], &g->d[5], &g->d[6], &g->d[7]);
      c.name = field(&p); c.desc = field(&p);
      cls = realloc(cls, (ncls + 1) * sizeof *cls); cls[ncls++] = c;
    } else if (!strcmp(kind, "device")) {
      Device d = { .line = line, .cls = -1 }; char *cn = field(&p);
      for (int i = 0; i < ncls; i++) if (!strcmp(cls[i].name, cn)) d.cls = i;
      d.id = field(&p); d.present = atoi(field(&p)); d.friendly = field(&p); d.desc = field(&p); d.hwids = field(&p);
      dev = realloc(dev, (ndev + 1) * sizeof *dev); dev[ndev++] = d;
    } else free(line);
  }
  fclose(f);
}

static Device *find(DWORD inst) { load(); return inst >= 1 && inst <= (DWORD)ndev && !dev[inst - 1].removed && dev[inst - 1].cls >= 0 ? &dev[inst - 1] : NULL; }
static Class *fcls(const GUID *g) { load(); for (int i = 0; g && i < ncls; i++) if (!memcmp(&cls[i].guid, g, 16)) return &cls[i]; return NULL; }

/* Appends UTF-8 text to val as UTF-16 with its NUL; sep, where met, ends a string of a list. */
static void wz(const char *s, char sep) {
  const uint8_t *p = (const uint8_t *)s;
  for (;; p++) {
    unsigned c = *p;
    if (c >= 0xE0 && p[1] && p[2]) { c = (c & 15) << 12 | (p[1] & 63) << 6 | (p[2] & 63); p += 2; }
    else if (c >= 0xC0 && p[1]) { c = (c & 31) << 6 | (p[1] & 63); p++; }
    if (c == (unsigned char)sep) c = 0;
    if (vlen + 2 <= sizeof val) { val[vlen++] = c & 255; val[vlen++] = c >> 8; }
    if (!*p) return;
  }
}

#define F_DEV {0xa45c254e,0xdf1c,0x4efd,{0x80,0x20,0x67,0xd1,0x46,0xa8,0x50,0xe0}}
#define F_INST {0x78c34fc8,0x104a,0x4aca,{0x9e,0xa4,0x52,0x4d,0x52,0x99,0x6e,0x57}}
#define F_NODE {0x4340a6c5,0x93fa,0x4706,{0x97,0x2c,0x7b,0x64,0x80,0x08,0xa5,0xa7}}
#define F_PRES {0x540b947e,0x8b40,0x45bc,{0xa8,0xa2,0x6a,0x0b,0x89,0x4c,0xbd,0xa2}}
#define F_CLS {0x259abffc,0x50a7,0x47ce,{0xaf,0x08,0x68,0xc9,0xa7,0xd7,0x33,0x66}}
#define F_UNK {0x46acdfaa,0xe75a,0x4e08,{0x9a,0xd3,0x7a,0x95,0xe4,0x84,0xa7,0x83}} /* not in devpkey.h */
/* DeviceDesc, FriendlyName, Class, ClassGuid, InstanceId, HardwareIds, IsPresent, DevNodeStatus, unknown */
static const DEVPROPKEY DK[] = { {F_DEV, 2}, {F_DEV, 14}, {F_DEV, 9}, {F_DEV, 10}, {F_INST, 256},
                                 {F_DEV, 3}, {F_PRES, 5}, {F_NODE, 2}, {F_UNK, 2} };
static const DEVPROPKEY CK[] = { {F_CLS, 2}, {F_CLS, 3} }; /* DeviceClass_Name, DeviceClass_ClassName */
#define NDK 9
#define NCK 2

/* Puts property k of device v (or of class c) into val; returns its DEVPROPTYPE, 0 if it has none. */
static DWORD devval(Device *v, int k) {
  static const uint8_t unk[] = { 0x01, 0x00, 0x5a, 0xa5, 0xff, 0x10 };
  vlen = 0;
  switch (k) {
  case 0: wz(v->desc, 0); return 0x12;
  case 1: if (!*v->friendly) return 0; wz(v->friendly, 0); return 0x12;
  case 2: wz(cls[v->cls].name, 0); return 0x12;
  case 3: memcpy(val, &cls[v->cls].guid, vlen = 16); return 0x0D;
  case 4: wz(v->id, 0); return 0x12;
  case 5: wz(v->hwids, ';'); val[vlen++] = 0; val[vlen++] = 0; return 0x2012;
  case 6: val[0] = v->present ? 0xFF : 0; vlen = 1; return 0x11;
  case 7: if (!v->present) return 0; { DWORD s = 0x0180200A; memcpy(val, &s, vlen = 4); } return 0x07;
  case 8: memcpy(val, unk, vlen = sizeof unk); return 0x1003;
  }
  return 0;
}
static DWORD clsval(Class *c, int k) { vlen = 0; wz(k ? c->name : c->desc, 0); return 0x12; }

static DWORD keysout(const DEVPROPKEY *all, int nall, int *has, DEVPROPKEY *arr, DWORD *count) {
  DWORD have = *count, n = 0;
  for (int k = 0; k < nall; k++) if (has[k]) { if (arr && n < have) arr[n] = all[k]; n++; }
  *count = n;
  return !arr || have < n ? CR_BUFFER_SMALL : CR_SUCCESS;
}
static DWORD propout(DWORD type, DWORD *ptype, uint8_t *buf, DWORD *size) {
  DWORD have = *size; *ptype = type; *size = vlen;
  if (!buf || have < vlen) return CR_BUFFER_SMALL;
  memcpy(buf, val, vlen); return CR_SUCCESS;
}

/* ---- setupapi ---- */
API void *SetupDiGetClassDevsW(const GUID *g, const WCHAR *enumerator, void *hwnd, DWORD flags) {
  load();
  Set *s = malloc(sizeof *s + (ndev + 1) * sizeof(int)); s->n = 0;
  for (int i = 0; i < ndev; i++)
    if (!dev[i].removed && dev[i].cls >= 0 && (!(flags & 2) || dev[i].present) &&
        ((flags & 4) || !g || !memcmp(&cls[dev[i].cls].guid, g, 16))) s->inst[s->n++] = i + 1;
  return s;
}

API BOOL SetupDiEnumDeviceInfo(Set *s, DWORD i, SP_DEVINFO_DATA *d) {
  if (d->cbSize != sizeof *d) return fail(ERROR_INVALID_USER_BUFFER);
  if (i >= (DWORD)s->n) return fail(ERROR_NO_MORE_ITEMS);
  Device *v = &dev[s->inst[i] - 1];
  d->ClassGuid = cls[v->cls].guid; d->DevInst = s->inst[i]; d->Reserved = 0;
  return 1;
}

API BOOL SetupDiGetDeviceRegistryPropertyW(Set *s, SP_DEVINFO_DATA *d, DWORD prop, DWORD *type,
                                           uint8_t *buf, DWORD size, DWORD *req) {
  Device *v = find(d->DevInst);
  if (!v) return fail(ERROR_NO_SUCH_DEVINST);
  const char *t = prop == 0 ? v->desc : prop == 12 ? v->friendly : ""; /* SPDRP_DEVICEDESC, SPDRP_FRIENDLYNAME */
  if (!*t) return fail(ERROR_INVALID_DATA);
  vlen = 0; wz(t, 0);
  if (type) *type = 1; /* REG_SZ */
  if (req) *req = vlen;
  if (!buf || size < vlen) return fail(ERROR_INSUFFICIENT_BUFFER);
  memcpy(buf, val, vlen); return 1;
}

API BOOL SetupDiDestroyDeviceInfoList(Set *s) { free(s); return 1; }

API BOOL SetupDiGetClassDescriptionW(const GUID *g, WCHAR *buf, DWORD size, DWORD *req) {
  Class *c = fcls(g);
  if (!c) return fail(ERROR_INVALID_CLASS);
  vlen = 0; wz(c->desc, 0);
  if (req) *req = vlen / 2;
  if (!buf || size < vlen / 2) return fail(ERROR_INSUFFICIENT_BUFFER);
  memcpy(buf, val, vlen); return 1;
}

API BOOL SetupDiLoadClassIcon(const GUID *g, void **icon, int *mini) {
  return fail(fcls(g) ? ERROR_RESOURCE_TYPE_NOT_FOUND : ERROR_INVALID_CLASS); /* no class has an icon */
}

API BOOL SetupDiCallClassInstaller(DWORD fn, Set *s, SP_DEVINFO_DATA *d) {
  if (fn != 5) return fail(ERROR_INVALID_PARAMETER); /* only DIF_REMOVE */
  Device *v = find(d->DevInst);
  if (!v) return fail(ERROR_NO_SUCH_DEVINST);
  v->removed = 1; return 1;
}

/* ---- cfgmgr32 ---- */
API DWORD CM_Get_DevNode_Status(DWORD *status, DWORD *problem, DWORD inst, DWORD flags) {
  Device *v = find(inst);
  if (!v) return CR_INVALID_DEVNODE;
  if (!v->present) return CR_NO_SUCH_DEVINST;
  *status = 0x0180200A; *problem = 0; return CR_SUCCESS;
}

API DWORD CM_Get_DevNode_Property_Keys(DWORD inst, DEVPROPKEY *arr, DWORD *count, DWORD flags) {
  Device *v = find(inst); int has[NDK];
  if (!v) return CR_INVALID_DEVNODE;
  for (int k = 0; k < NDK; k++) has[k] = devval(v, k) != 0;
  return keysout(DK, NDK, has, arr, count);
}

API DWORD CM_Get_DevNode_PropertyW(DWORD inst, const DEVPROPKEY *key, DWORD *type, uint8_t *buf, DWORD *size, DWORD flags) {
  Device *v = find(inst);
  if (!v) return CR_INVALID_DEVNODE;
  for (int k = 0; k < NDK; k++) if (!memcmp(key, &DK[k], sizeof *key)) { DWORD t = devval(v, k); if (t) return propout(t, type, buf, size); }
  return CR_NO_SUCH_VALUE;
}

API DWORD CM_Get_Class_Property_Keys(const GUID *g, DEVPROPKEY *arr, DWORD *count, DWORD flags) {
  int has[NCK] = { 1, 1 };
  if (!fcls(g)) return CR_NO_SUCH_REGISTRY_KEY;
  return keysout(CK, NCK, has, arr, count);
}

API DWORD CM_Get_Class_PropertyW(const GUID *g, const DEVPROPKEY *key, DWORD *type, uint8_t *buf, DWORD *size, DWORD flags) {
  Class *c = fcls(g);
  if (!c) return CR_NO_SUCH_REGISTRY_KEY;
  for (int k = 0; k < NCK; k++) if (!memcmp(key, &CK[k], sizeof *key)) return propout(clsval(c, k), type, buf, size);
  return CR_NO_SUCH_VALUE;
}

/* ---- kernel32, user32: a module is the path of its string file ---- */
API void *LoadLibraryExW(const WCHAR *name, void *file, DWORD flags) {
  char path[4096]; const WCHAR *b = name; size_t n = strlen(strcpy(path, dir()));
  for (const WCHAR *w = name; *w; w++) if (*w == '\\' || *w == '/') b = w + 1;
  while (*b && n < sizeof path - 5) path[n++] = (char)*b++;
  strcpy(path + n, ".txt");
  FILE *f = fopen(path, "r");
  if (!f) return fail(ERROR_MOD_NOT_FOUND), NULL;
  fclose(f); return strdup(path);
}

API int LoadStringW(void *mod, unsigned id, WCHAR *buf, int max) {
  char line[4096], *e; int n = 0;
  FILE *f = fopen(mod, "r");
  while (f && fgets(line, sizeof line, f)) {
    if (strtoul(line, &e, 10) != id || *e != '=') continue;
    e[strcspn(e, "\r\n")] = 0; vlen = 0; wz(e + 1, 0);
    n = vlen / 2 - 1; if (n > max - 1) n = max - 1;
    memcpy(buf, val, n * 2); buf[n] = 0;
    break;
  }
  if (f) fclose(f);
  return n ? n : fail(ERROR_RESOURCE_NAME_NOT_FOUND);
}

API BOOL FreeLibrary(void *mod) { free(mod); return 1; }
API BOOL DestroyIcon(void *icon) { return 1; }
