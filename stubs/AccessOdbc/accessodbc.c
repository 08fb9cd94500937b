/*
 * Stand-in for the "Microsoft Access Driver (*.mdb)" ODBC driver (Access/Jet), which has no Linux build.
 * Registered under that name in odbcinst.ini, it hands every call to Debian's SQLite ODBC driver
 * (libsqliteodbc) and only steps in where Access differs: Dbq= in the connection string, the Access
 * SQL the suite sends (rewritten into SQLite's), and the Access functions SQLite lacks (an extension
 * loaded into each connection). Dates are stored as ISO text 'yyyy-mm-dd[ hh:mm:ss]'.
 */
#define _GNU_SOURCE
#include <ctype.h>
#include <dlfcn.h>
#include <langinfo.h>
#include <locale.h>
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sql.h>
#include <sqlext.h>
#include <sqlite3ext.h>
SQLITE_EXTENSION_INIT1

#define EXPORT __attribute__((visibility("default")))

/* ---------- growing string ---------- */
typedef struct { char *s; size_t n, cap; } buf;
static void put(buf *b, const char *s, size_t n) {
    if (b->n + n + 1 > b->cap) { b->cap = (b->n + n + 1) * 2; b->s = realloc(b->s, b->cap); }
    memcpy(b->s + b->n, s, n); b->n += n; b->s[b->n] = 0;
}
static void puts_(buf *b, const char *s) { put(b, s, strlen(s)); }

/* ---------- the real driver ---------- */
static void *real(const char *name) {
    void *h = dlopen(SQLITEODBC_SONAME, RTLD_LAZY | RTLD_NOLOAD);
    return h ? dlsym(h, name) : NULL;
}
static void self_marker(void) {}

/* ---------- dates ---------- */
/* "dd/mm/yyyy", "yyyy/mm/dd" (also with '-'), optional " hh:mm[:ss]" (':' or '.') -> ISO text. */
static int iso_date(const char *s, size_t n, char *out) {
    int a, b, c, h = -1, mi = 0, se = 0, used = 0, y, m, d;
    char sep1, sep2, tmp[40];
    if (n >= sizeof tmp) return 0;
    memcpy(tmp, s, n); tmp[n] = 0;
    if (sscanf(tmp, "%d%c%d%c%d%n", &a, &sep1, &b, &sep2, &c, &used) != 5 || sep1 != sep2 || !strchr("/-", sep1)) return 0;
    if (!isdigit((unsigned char)tmp[0])) return 0;
    if (tmp[used] == ' ') {
        int u2 = 0;
        if (sscanf(tmp + used, " %d%*[:.]%d%n", &h, &mi, &u2) < 2) return 0;
        used += u2;
        if (tmp[used] == ':' || tmp[used] == '.') { if (sscanf(tmp + used + 1, "%d%n", &se, &u2) < 1) return 0; used += 1 + u2; }
    }
    if (tmp[used]) return 0;
    if (a > 999) { y = a; m = b; d = c; } else { d = a; m = b; y = c; }
    if (y < 1000 || m < 1 || m > 12 || d < 1 || d > 31 || h > 23 || mi > 59 || se > 59) return 0;
    if (h < 0) sprintf(out, "%04d-%02d-%02d", y, m, d);
    else sprintf(out, "%04d-%02d-%02d %02d:%02d:%02d", y, m, d, h, mi, se);
    return 1;
}
/* Reads an ISO date back: fills y m d h n s, returns 0 when the text is no date. */
static int read_date(const char *t, int *v) {
    char iso[24];
    if (!t || !iso_date(t, strlen(t), iso)) return 0;
    v[3] = v[4] = v[5] = 0;
    return sscanf(iso, "%d-%d-%d %d:%d:%d", &v[0], &v[1], &v[2], &v[3], &v[4], &v[5]) >= 3;
}

/* ---------- the SQL rewrite ---------- */
enum { T_WS, T_STR, T_DQ, T_HASH, T_WORD, T_PUNCT };
typedef struct { int type; const char *p; int n; int match; int pre, post, skip; const char *repl; char *tail; } tok;

static int is_word_char(unsigned char c) { return isalnum(c) || c == '_' || c == '.' || c == '$' || c >= 0x80; }
static int word_is(const tok *t, const char *w) { return t->type == T_WORD && (int)strlen(w) == t->n && !strncasecmp(t->p, w, t->n); }
static int is_punct(const tok *t, const char *s) { return t->type == T_PUNCT && (int)strlen(s) == t->n && !strncmp(t->p, s, t->n); }

static const char *BOUND_WORDS[] = { "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "AS", "LIKE", "IS", "IN",
    "BETWEEN", "WHEN", "THEN", "ELSE", "END", "CASE", "ORDER", "GROUP", "BY", "HAVING", "UNION", "ALL", "SET",
    "VALUES", "JOIN", "INNER", "OUTER", "LEFT", "RIGHT", "DISTINCT", "TOP", "INTO", "ASC", "DESC", "LIMIT", NULL };
/* A token that ends an operand of '&' (Access: & binds looser than arithmetic, tighter than comparison). */
static int is_bound(const tok *t) {
    if (t->type == T_PUNCT)
        return t->p[0] == ',' || t->p[0] == ';' || t->p[0] == '=' || t->p[0] == '<' || t->p[0] == '>' || t->p[0] == '!';
    if (t->type == T_WORD && !t->repl)
        for (int i = 0; BOUND_WORDS[i]; i++) if (word_is(t, BOUND_WORDS[i])) return 1;
    return 0;
}
static int is_operand(const tok *t) { return t->type != T_PUNCT && t->type != T_WS && !word_is(t, "MOD"); }
static int ends_operand(const tok *t) { return is_operand(t) || is_punct(t, ")"); }
static int next_sig(tok *t, int n, int i) { for (i++; i < n && t[i].type == T_WS; i++); return i; }
static int prev_sig(tok *t, int i) { for (i--; i >= 0 && t[i].type == T_WS; i--); return i; }

static char *rewrite(const char *sql, int len) {
    int cap = 64, n = 0, stack[256], sp = 0;
    tok *t = malloc(cap * sizeof *t);
    const char *p = sql, *end = sql + len;
    while (p < end) {                                   /* tokenise */
        tok k = { T_PUNCT, p, 1, -1, 0, 0, 0, NULL, NULL };
        if (isspace((unsigned char)*p)) { k.type = T_WS; while (p + k.n < end && isspace((unsigned char)p[k.n])) k.n++; }
        else if (*p == '\'' || *p == '"' || *p == '#' || *p == '[') {
            char close = *p == '[' ? ']' : *p;
            k.type = *p == '\'' ? T_STR : *p == '"' ? T_DQ : *p == '#' ? T_HASH : T_WORD;
            while (p + k.n < end) {
                if (p[k.n++] != close) continue;
                if (close == '\'' && p + k.n < end && p[k.n] == '\'') { k.n++; continue; }
                break;
            }
        } else if (is_word_char((unsigned char)*p)) { k.type = T_WORD; while (p + k.n < end && is_word_char((unsigned char)p[k.n])) k.n++; }
        else if (p + 1 < end && strchr("<>!|", *p) && strchr("=>|", p[1])) k.n = 2;
        if (n == cap) t = realloc(t, (cap *= 2) * sizeof *t);
        t[n++] = k; p += k.n;
    }
    for (int i = 0; i < n; i++) {                        /* parentheses, literals, LEFT( / RIGHT( */
        if (is_punct(&t[i], "(")) { if (sp < 256) stack[sp++] = i; }
        else if (is_punct(&t[i], ")") && sp) { t[i].match = stack[--sp]; t[t[i].match].match = i; }
        else if ((word_is(&t[i], "LEFT") || word_is(&t[i], "RIGHT")) && next_sig(t, n, i) < n && is_punct(&t[next_sig(t, n, i)], "("))
            t[i].repl = word_is(&t[i], "LEFT") ? "acc_left" : "acc_right";
    }
    for (int i = 0; i < n; i++) {                        /* & chains -> acc_cat(a, b, ...) */
        if (!is_punct(&t[i], "&") || t[i].skip) continue;
        int s = i, e = i, j = prev_sig(t, i), prev;
        while (j >= 0) {
            if (is_punct(&t[j], ")") && t[j].match >= 0) j = t[j].match;
            else if (is_punct(&t[j], "(") || is_bound(&t[j])) break;
            s = j;
            prev = prev_sig(t, j);
            if (prev >= 0 && ends_operand(&t[prev]) && is_operand(&t[j])) break;
            j = prev;
        }
        for (j = next_sig(t, n, i), prev = i; j < n; prev = j, j = next_sig(t, n, j)) {
            if (is_punct(&t[j], ")") || is_bound(&t[j])) break;
            if (ends_operand(&t[prev]) && is_operand(&t[j])) break;                       /* alias without AS */
            if (is_punct(&t[j], "(") && t[j].match >= 0) j = t[j].match;
            else if (is_punct(&t[j], "&")) { t[j].skip = 1; t[j].repl = ","; }
            e = j;
        }
        t[i].repl = ",";
        t[s].pre++; t[e].post++;
    }
    buf o = { 0 }, prefix = { 0 };
    for (int i = 0; i < n; i++) {                        /* TOP n, SELECT ... INTO t */
        if (word_is(&t[i], "TOP") && prev_sig(t, i) >= 0 && (word_is(&t[prev_sig(t, i)], "SELECT") || word_is(&t[prev_sig(t, i)], "DISTINCT"))) {
            int num = next_sig(t, n, i), j = num, last = num;
            if (num >= n) continue;
            for (j = next_sig(t, n, num); j < n && !is_punct(&t[j], ")") && !is_punct(&t[j], ";"); j = next_sig(t, n, j)) {
                if (is_punct(&t[j], "(") && t[j].match >= 0) j = t[j].match;
                last = j;
            }
            t[last].tail = malloc(t[num].n + 8);
            sprintf(t[last].tail, " LIMIT %.*s", t[num].n, t[num].p);
            t[i].skip = t[num].skip = 2;
        }
    }
    int first = next_sig(t, n, -1);
    if (first < n && word_is(&t[first], "SELECT"))
        for (int i = first, depth = 0; i < n; i++) {
            if (is_punct(&t[i], "(")) depth++;
            else if (is_punct(&t[i], ")")) depth--;
            else if (depth == 0 && word_is(&t[i], "FROM")) break;
            else if (depth == 0 && word_is(&t[i], "INTO")) {
                int name = next_sig(t, n, i);
                if (name >= n) break;
                puts_(&prefix, "CREATE TABLE "); put(&prefix, t[name].p, t[name].n); puts_(&prefix, " AS ");
                t[i].skip = t[name].skip = 2;
                break;
            }
        }
    if (prefix.s) put(&o, prefix.s, prefix.n);
    for (int i = 0; i < n; i++) {                        /* write out */
        char iso[24];
        for (int k = 0; k < t[i].pre; k++) puts_(&o, "acc_cat(");
        if (t[i].skip == 2) put(&o, " ", 1);
        else if (t[i].repl) puts_(&o, t[i].repl);
        else if ((t[i].type == T_STR || t[i].type == T_HASH) && t[i].n >= 2 && iso_date(t[i].p + 1, t[i].n - 2, iso)) {
            put(&o, "'", 1); puts_(&o, iso); put(&o, "'", 1);
        } else if (t[i].type == T_HASH && t[i].n >= 2) {   /* #mm/dd/yyyy# (US order) */
            int m, d, y; char tail;
            if (sscanf(t[i].p + 1, "%d/%d/%d%c", &m, &d, &y, &tail) == 4 && tail == '#') {
                char s[16]; sprintf(s, "'%04d-%02d-%02d'", y, m, d); puts_(&o, s);
            } else put(&o, t[i].p, t[i].n);
        } else if (t[i].type == T_DQ) {                  /* "text" -> 'text' */
            put(&o, "'", 1);
            for (int k = 1; k < t[i].n - 1; k++) { if (t[i].p[k] == '\'') put(&o, "'", 1); put(&o, t[i].p + k, 1); }
            put(&o, "'", 1);
        } else put(&o, t[i].p, t[i].n);
        for (int k = 0; k < t[i].post; k++) put(&o, ")", 1);
        if (t[i].tail) { puts_(&o, t[i].tail); free(t[i].tail); }
    }
    free(t); free(prefix.s);
    if (!o.s) puts_(&o, "");
    return o.s;
}

/* ---------- exported ODBC entry points (the rest is libsqliteodbc's) ---------- */
EXPORT SQLRETURN SQLDriverConnect(SQLHDBC dbc, SQLHWND win, SQLCHAR *in, SQLSMALLINT inlen, SQLCHAR *out,
                                  SQLSMALLINT outmax, SQLSMALLINT *outlen, SQLUSMALLINT compl) {
    SQLRETURN (*f)(SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLSMALLINT *, SQLUSMALLINT) = real("SQLDriverConnect");
    const char *s = (const char *)in, *e = s + (inlen == SQL_NTS ? (int)strlen(s) : inlen);
    buf b = { 0 };
    Dl_info info;
    while (s < e) {                                     /* Dbq=<file> -> Database=<file> */
        const char *semi = memchr(s, ';', e - s), *eq;
        const char *stop = semi ? semi : e;
        while (s < stop && *s == ' ') s++;
        eq = memchr(s, '=', stop - s);
        if (eq && eq - s == 3 && !strncasecmp(s, "Dbq", 3)) {
            puts_(&b, "Database=");
            for (const char *c = eq + 1; c < stop; c++) put(&b, *c == '\\' ? "/" : c, 1);
        } else put(&b, s, stop - s);
        put(&b, ";", 1);
        s = stop + 1;
    }
    if (dladdr((void *)self_marker, &info) && info.dli_fname) { puts_(&b, "LoadExt="); puts_(&b, info.dli_fname); }
    SQLRETURN r = f(dbc, win, (SQLCHAR *)b.s, SQL_NTS, out, outmax, outlen, compl);
    free(b.s);
    return r;
}
EXPORT SQLRETURN SQLExecDirect(SQLHSTMT st, SQLCHAR *sql, SQLINTEGER len) {
    SQLRETURN (*f)(SQLHSTMT, SQLCHAR *, SQLINTEGER) = real("SQLExecDirect");
    char *s = rewrite((const char *)sql, len == SQL_NTS ? (int)strlen((char *)sql) : len);
    SQLRETURN r = f(st, (SQLCHAR *)s, SQL_NTS);
    free(s);
    return r;
}
EXPORT SQLRETURN SQLPrepare(SQLHSTMT st, SQLCHAR *sql, SQLINTEGER len) {
    SQLRETURN (*f)(SQLHSTMT, SQLCHAR *, SQLINTEGER) = real("SQLPrepare");
    char *s = rewrite((const char *)sql, len == SQL_NTS ? (int)strlen((char *)sql) : len);
    SQLRETURN r = f(st, (SQLCHAR *)s, SQL_NTS);
    free(s);
    return r;
}

/* ---------- Access functions ---------- */
static char dec_sep = '.', thou_sep = 0;
static locale_t c_loc;

/* printf with '.' as decimal point, whatever locale the process has set. */
static void cfmt(char *out, const char *fmt, double d, int prec) {
    locale_t old = uselocale(c_loc);
    if (prec < 0) sprintf(out, fmt, d); else sprintf(out, fmt, prec, d);
    uselocale(old);
}

/* Text as Access shows it: numbers with the locale's decimal separator. */
static char *text_of(sqlite3_value *v, char *tmp) {
    if (sqlite3_value_type(v) == SQLITE_FLOAT) {
        char *c;
        cfmt(tmp, "%.15g", sqlite3_value_double(v), -1);
        if ((c = strchr(tmp, '.'))) *c = dec_sep;
        return tmp;
    }
    return (char *)sqlite3_value_text(v);
}
/* Number from a value, text read with the locale's separators; returns 0 when it is no number. */
static int num_of(sqlite3_value *v, double *d) {
    char tmp[64], *o = tmp, *endp;
    const char *s;
    if (sqlite3_value_type(v) == SQLITE_INTEGER || sqlite3_value_type(v) == SQLITE_FLOAT) { *d = sqlite3_value_double(v); return 1; }
    if (!(s = (const char *)sqlite3_value_text(v))) return 0;
    for (; *s && o < tmp + 62; s++)
        if (*s == dec_sep) *o++ = '.';
        else if (*s != thou_sep && *s != ' ') *o++ = *s;
    *o = 0;
    *d = strtod_l(tmp, &endp, c_loc);
    return o > tmp && !*endp && isdigit((unsigned char)o[-1]) && strspn(tmp, "+-.0123456789") == strlen(tmp);
}
static int u8len(const char *s) { int n = 0; for (; *s; s++) n += ((unsigned char)*s & 0xC0) != 0x80; return n; }
static const char *u8skip(const char *s, int k) { while (*s && k > 0) { s++; while (((unsigned char)*s & 0xC0) == 0x80) s++; k--; } return s; }

#define ARG_TEXT(i, name) char tmp_##name[64]; const char *name; \
    if (sqlite3_value_type(a[i]) == SQLITE_NULL) { sqlite3_result_null(c); return; } name = text_of(a[i], tmp_##name)

static void f_cat(sqlite3_context *c, int n, sqlite3_value **a) {
    buf b = { 0 }; int any = 0;
    for (int i = 0; i < n; i++) {
        char tmp[64]; const char *s;
        if (sqlite3_value_type(a[i]) == SQLITE_NULL) continue;
        any = 1; s = text_of(a[i], tmp); puts_(&b, s ? s : "");
    }
    if (any) sqlite3_result_text(c, b.s ? b.s : "", -1, SQLITE_TRANSIENT); else sqlite3_result_null(c);
    free(b.s);
}
static void f_leftright(sqlite3_context *c, int n, sqlite3_value **a) {
    ARG_TEXT(0, s);
    int k = sqlite3_value_int(a[1]), len = u8len(s);
    if (k < 0) k = 0;
    if (k > len) k = len;
    if (sqlite3_user_data(c)) s = u8skip(s, len - k);      /* RIGHT */
    sqlite3_result_text(c, s, (int)(u8skip(s, k) - s), SQLITE_TRANSIENT);
}
static void f_mid(sqlite3_context *c, int n, sqlite3_value **a) {
    ARG_TEXT(0, s);
    int start = sqlite3_value_int(a[1]);
    s = u8skip(s, start > 1 ? start - 1 : 0);
    int k = n > 2 ? sqlite3_value_int(a[2]) : u8len(s);
    sqlite3_result_text(c, s, (int)(u8skip(s, k < 0 ? 0 : k) - s), SQLITE_TRANSIENT);
}
static void f_len(sqlite3_context *c, int n, sqlite3_value **a) { ARG_TEXT(0, s); sqlite3_result_int(c, u8len(s)); }
static void f_case(sqlite3_context *c, int n, sqlite3_value **a) {     /* UCASE / LCASE, ASCII and Latin-1 letters */
    ARG_TEXT(0, s);
    char *r = strdup(s); int up = sqlite3_user_data(c) != NULL;
    for (unsigned char *p = (unsigned char *)r; *p; p++) {
        if (*p < 0x80) *p = up ? toupper(*p) : tolower(*p);
        else if (*p == 0xC3 && p[1]) { p++; if (up && *p >= 0xA0 && *p <= 0xBE && *p != 0xB7) *p -= 0x20; else if (!up && *p >= 0x80 && *p <= 0x9E && *p != 0x97) *p += 0x20; }
    }
    sqlite3_result_text(c, r, -1, free);
}
static void f_cstr(sqlite3_context *c, int n, sqlite3_value **a) { ARG_TEXT(0, s); sqlite3_result_text(c, s, -1, SQLITE_TRANSIENT); }
static void f_cnum(sqlite3_context *c, int n, sqlite3_value **a) {     /* CDBL (user data 0), CLNG / CINT */
    double d;
    if (sqlite3_value_type(a[0]) == SQLITE_NULL) { sqlite3_result_null(c); return; }
    if (!num_of(a[0], &d)) { sqlite3_result_error(c, "Tipo non corrispondente", -1); return; }
    if (sqlite3_user_data(c)) sqlite3_result_int64(c, (sqlite3_int64)nearbyint(d)); else sqlite3_result_double(c, d);
}
static void f_isnumeric(sqlite3_context *c, int n, sqlite3_value **a) { double d; sqlite3_result_int(c, num_of(a[0], &d) ? -1 : 0); }
static void f_cdate(sqlite3_context *c, int n, sqlite3_value **a) {
    ARG_TEXT(0, s);
    char iso[24];
    if (iso_date(s, strlen(s), iso)) sqlite3_result_text(c, iso, -1, SQLITE_TRANSIENT);
    else sqlite3_result_error(c, "Tipo non corrispondente", -1);
}
static void f_datepart(sqlite3_context *c, int n, sqlite3_value **a) {  /* YEAR MONTH DAY: user data 1 2 3 */
    int v[6];
    if (!read_date((const char *)sqlite3_value_text(a[0]), v)) { sqlite3_result_null(c); return; }
    sqlite3_result_int(c, v[(intptr_t)sqlite3_user_data(c) - 1]);
}
static void f_chr(sqlite3_context *c, int n, sqlite3_value **a) {
    int k = sqlite3_value_int(a[0]); char s[3] = { 0 };
    if (k < 0x80) s[0] = (char)k; else { s[0] = (char)(0xC0 | (k >> 6)); s[1] = (char)(0x80 | (k & 0x3F)); }
    sqlite3_result_text(c, s, -1, SQLITE_TRANSIENT);
}
/* FORMAT(x, f): dates with d dd m mm yy yyyy h hh n nn s ss, numbers with # 0 . , and "Percent". */
static void f_format(sqlite3_context *c, int n, sqlite3_value **a) {
    const char *f = (const char *)sqlite3_value_text(a[1]);
    char tmp[64], out[128] = "";
    int v[6];
    double d;
    if (sqlite3_value_type(a[0]) == SQLITE_NULL) { sqlite3_result_null(c); return; }
    if (!f) f = "";
    if (!strcasecmp(f, "Percent") && num_of(a[0], &d)) { cfmt(out, "%.2f%%", d * 100, -1); *strchr(out, '.') = dec_sep; }
    else if (strpbrk(f, "#0") && num_of(a[0], &d)) {
        const char *dot = strchr(f, '.');
        int decs = 0, group = strchr(f, ',') && (!dot || strchr(f, ',') < dot);
        for (const char *p = dot; p && *++p && strchr("#0", *p);) decs++;
        cfmt(tmp, "%.*f", d, decs);
        char *o = out, *ip = tmp, *pt = strchr(tmp, '.');
        int intlen = (int)((pt ? pt : tmp + strlen(tmp)) - tmp);
        if (*ip == '-') { *o++ = *ip++; intlen--; }
        for (int k = 0; k < intlen; k++) {
            *o++ = *ip++;
            if (group && thou_sep && (intlen - k - 1) % 3 == 0 && k < intlen - 1) *o++ = thou_sep;
        }
        if (pt) { *o++ = dec_sep; strcpy(o, pt + 1); } else *o = 0;
    } else if (read_date((const char *)sqlite3_value_text(a[0]), v)) {
        char *o = out;
        for (const char *p = f; *p && o < out + 100;) {
            int k = 1; char lc = tolower((unsigned char)*p);
            while (tolower((unsigned char)p[k]) == lc) k++;
            int idx = lc == 'y' ? 0 : lc == 'm' ? 1 : lc == 'd' ? 2 : lc == 'h' ? 3 : lc == 'n' ? 4 : lc == 's' ? 5 : -1;
            if (idx < 0) { *o++ = *p++; continue; }
            if (idx == 0) o += sprintf(o, k >= 4 ? "%04d" : "%02d", k >= 4 ? v[0] : v[0] % 100);
            else o += sprintf(o, k >= 2 ? "%02d" : "%d", v[idx]);
            p += k;
        }
        *o = 0;
    } else { const char *s = text_of(a[0], tmp); snprintf(out, sizeof out, "%s", s ? s : ""); }
    sqlite3_result_text(c, out, -1, SQLITE_TRANSIENT);
}

EXPORT int sqlite3_extension_init(sqlite3 *db, char **err, const sqlite3_api_routines *api) {
    static const struct { const char *name; int args; intptr_t data; void (*fn)(sqlite3_context *, int, sqlite3_value **); } F[] = {
        { "acc_cat", -1, 0, f_cat }, { "acc_left", 2, 0, f_leftright }, { "acc_right", 2, 1, f_leftright },
        { "mid", 2, 0, f_mid }, { "mid", 3, 0, f_mid }, { "len", 1, 0, f_len }, { "ucase", 1, 1, f_case },
        { "lcase", 1, 0, f_case }, { "cstr", 1, 0, f_cstr }, { "cdbl", 1, 0, f_cnum }, { "clng", 1, 1, f_cnum },
        { "cint", 1, 1, f_cnum }, { "cdate", 1, 0, f_cdate }, { "isnumeric", 1, 0, f_isnumeric },
        { "year", 1, 1, f_datepart }, { "month", 1, 2, f_datepart }, { "day", 1, 3, f_datepart },
        { "chr", 1, 0, f_chr }, { "format", 2, 0, f_format } };
    SQLITE_EXTENSION_INIT2(api);
    locale_t loc = newlocale(LC_NUMERIC_MASK, "", (locale_t)0);
    if (!c_loc) c_loc = newlocale(LC_NUMERIC_MASK, "C", (locale_t)0);
    if (loc) { dec_sep = *nl_langinfo_l(RADIXCHAR, loc); thou_sep = *nl_langinfo_l(THOUSEP, loc); freelocale(loc); }
    for (size_t i = 0; i < sizeof F / sizeof F[0]; i++)
        sqlite3_create_function(db, F[i].name, F[i].args, SQLITE_UTF8 | SQLITE_DETERMINISTIC, (void *)F[i].data, F[i].fn, NULL, NULL);
    return SQLITE_OK;
}
