/*
 * jetodbc.c - a stand-in for the Microsoft Access (Jet) ODBC driver.
 *
 * unixODBC loads this library under the driver name
 * "Microsoft Access Driver (*.mdb)" and it hands the real work on to
 * Debian's SQLite ODBC driver (libsqlite3odbc.so), which it is linked
 * against. Only three ODBC entry points are defined here:
 *   SQLDriverConnect  turns "Dbq=FILE;Uid=..;Pwd=.." into "Database=FILE"
 *                     for SQLite, refuses a file that does not exist and
 *                     asks SQLite to load this same library as an extension;
 *   SQLExecDirect,
 *   SQLPrepare        rewrite the Jet SQL the program sends into SQLite SQL.
 *
 * In CREATE TABLE and ALTER TABLE ADD the Jet column types become the ones
 * that read back as Jet's do (see column_def):
 *   datetime, date, time  ->  TEXT: the program writes dates as 'dd/mm/yyyy'
 *                             text, which the SQLite driver misreads from a
 *                             column declared as a date (month and day);
 *   long                  ->  INTEGER: the SQLite driver gives a column
 *                             declared "long" to .NET as text, Jet's Long
 *                             is a 32-bit integer;
 *   varchar, char, text,
 *   memo                  ->  the same type COLLATE NOCASE, as Jet compares
 *                             text without regard to case.
 * Every other ODBC function is found by unixODBC in libsqlite3odbc.so
 * through the link dependency.
 *
 * As a SQLite extension (sqlite3_extension_init) it adds the Jet functions
 * IIf, IsNumeric, CLng, CStr, Mid and Chr to each connection.
 *
 * With JETODBC_TRACE set, each rewritten statement is printed on stderr.
 */
#define _GNU_SOURCE /* dladdr */
#include <ctype.h>
#include <dlfcn.h>
#include <math.h>
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#include <sql.h>
#include <sqlext.h>
#include <sqlite3ext.h>
SQLITE_EXTENSION_INIT1

int sqlite3_extension_init(sqlite3 *db, char **err,
                           const sqlite3_api_routines *api);

#ifndef SQLITEODBC_SO
#define SQLITEODBC_SO "libsqlite3odbc.so"
#endif

/* ------------------------------------------------------------------ */
/* The real functions of the SQLite ODBC driver                        */

typedef SQLRETURN (*connect_fn)(SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT,
                                SQLCHAR *, SQLSMALLINT, SQLSMALLINT *,
                                SQLUSMALLINT);
typedef SQLRETURN (*sqltext_fn)(SQLHSTMT, SQLCHAR *, SQLINTEGER);

static connect_fn real_connect;
static sqltext_fn real_execdirect, real_prepare;
static pthread_once_t real_once = PTHREAD_ONCE_INIT;

static void find_real(void)
{
    void *h = dlopen(SQLITEODBC_SO, RTLD_NOW);
    if (!h)
        h = dlopen("libsqlite3odbc.so", RTLD_NOW);
    if (!h) {
        fprintf(stderr, "jetodbc: %s\n", dlerror());
        return;
    }
    real_connect = (connect_fn)dlsym(h, "SQLDriverConnect");
    real_execdirect = (sqltext_fn)dlsym(h, "SQLExecDirect");
    real_prepare = (sqltext_fn)dlsym(h, "SQLPrepare");
}

/* ------------------------------------------------------------------ */
/* A growing text buffer                                               */

typedef struct {
    char *p;
    size_t n, cap;
    int oom;
} Buf;

static void put(Buf *b, const char *s, size_t n)
{
    if (b->oom)
        return;
    if (b->n + n + 1 > b->cap) {
        size_t cap = (b->n + n + 1) * 2;
        char *p = realloc(b->p, cap);
        if (!p) {
            b->oom = 1;
            return;
        }
        b->p = p;
        b->cap = cap;
    }
    memcpy(b->p + b->n, s, n);
    b->n += n;
    b->p[b->n] = 0;
}

static void puts_(Buf *b, const char *s) { put(b, s, strlen(s)); }

/* ------------------------------------------------------------------ */
/* Scanning Jet SQL                                                    */

static int wordch(int c)
{
    return isalnum(c) || c == '_' || c == '$' || c >= 0x80;
}

/* End of a quoted piece starting at s[i] ('...', "...", `...` or [...]). */
static size_t quoted_end(const char *s, size_t i, size_t n)
{
    char close = s[i] == '[' ? ']' : s[i];
    for (i++; i < n; i++) {
        if (s[i] == close) {
            if (close != ']' && i + 1 < n && s[i + 1] == close)
                i++; /* doubled quote inside */
            else
                return i + 1;
        }
    }
    return n;
}

/* End of a name such as Tab.Col, [Tab].[Col] or 12.5 starting at s[i]. */
static size_t name_end(const char *s, size_t i, size_t n)
{
    while (i < n) {
        unsigned char c = s[i];
        if (c == '[' || c == '"' || c == '`')
            i = quoted_end(s, i, n);
        else if (wordch(c) || c == '.')
            i++;
        else
            break;
    }
    return i;
}

static size_t skip_ws(const char *s, size_t i, size_t n)
{
    while (i < n && isspace((unsigned char)s[i]))
        i++;
    return i;
}

/* Does the keyword kw stand at s[i] as a whole word? Returns its end or 0. */
static size_t keyword(const char *s, size_t i, size_t n, const char *kw)
{
    size_t k = strlen(kw);
    if (i + k > n || strncasecmp(s + i, kw, k) != 0)
        return 0;
    if (i + k < n && wordch((unsigned char)s[i + k]))
        return 0;
    return i + k;
}

/* Is the word s[a..b) one of the words in list? */
static int word_in(const char *s, size_t a, size_t b, const char *const *list)
{
    for (int i = 0; list[i]; i++)
        if (strlen(list[i]) == b - a && strncasecmp(s + a, list[i], b - a) == 0)
            return 1;
    return 0;
}

/* Words that may stand before "(" without being a function name. */
static const char *const sql_keywords[] = {
    "AND", "OR", "NOT", "IN", "ON", "IS", "LIKE", "BETWEEN", "EXISTS",
    "SELECT", "FROM", "WHERE", "HAVING", "BY", "JOIN", "AS", "SET",
    "VALUES", "WHEN", "THEN", "ELSE", "CASE", "UNION", "ALL", "DISTINCT",
    "INTO", "ANY", "SOME", "USING", NULL};

/* Reads up to 4 digits; returns how many were read. */
static int digits(const char *s, size_t *i, size_t n, int *v)
{
    int k = 0;
    *v = 0;
    while (*i < n && k < 4 && isdigit((unsigned char)s[*i])) {
        *v = *v * 10 + (s[*i] - '0');
        (*i)++;
        k++;
    }
    return k;
}

/*
 * A Jet date literal at s[i] == '#': #yyyy/mm/dd#, #mm/dd/yyyy# (also with
 * '-' and an optional time hh:mm[:ss]). It becomes the text 'dd/mm/yyyy'
 * ('dd/mm/yyyy hh:mm:ss' with a time), the form the program stores dates in.
 * Returns the end of the literal, or 0 if it is not one.
 */
static size_t date_literal(const char *s, size_t i, size_t n, Buf *out)
{
    int a, b, c, y, m, d, h = 0, mi = 0, se = 0, la, lc, time = 0;
    char text[64];
    size_t j = skip_ws(s, i + 1, n);

    la = digits(s, &j, n, &a);
    if (!la || j >= n || (s[j] != '/' && s[j] != '-'))
        return 0;
    j++;
    if (!digits(s, &j, n, &b) || j >= n || (s[j] != '/' && s[j] != '-'))
        return 0;
    j++;
    lc = digits(s, &j, n, &c);
    if (!lc)
        return 0;
    j = skip_ws(s, j, n);
    if (j < n && isdigit((unsigned char)s[j])) {
        if (!digits(s, &j, n, &h) || j >= n || s[j] != ':')
            return 0;
        j++;
        if (!digits(s, &j, n, &mi))
            return 0;
        if (j < n && s[j] == ':') {
            j++;
            if (!digits(s, &j, n, &se))
                return 0;
        }
        time = 1;
        j = skip_ws(s, j, n);
    }
    if (j >= n || s[j] != '#')
        return 0;
    if (la == 4) {
        y = a, m = b, d = c;
    } else {
        m = a, d = b, y = c;
        if (lc <= 2)
            y += y < 30 ? 2000 : 1900;
    }
    if (m < 1 || m > 12 || d < 1 || d > 31 || h > 23 || mi > 59 || se > 59)
        return 0;
    if (time)
        snprintf(text, sizeof text, "'%02d/%02d/%04d %02d:%02d:%02d'", d, m,
                 y, h, mi, se);
    else
        snprintf(text, sizeof text, "'%02d/%02d/%04d'", d, m, y);
    puts_(out, text);
    return j + 1;
}

/*
 * Rewrites one level of an expression list, from s[*pos] up to the end or
 * (when nested) up to the ")" that closes it, which is left unread.
 *
 * The text is cut into pieces: blanks, operands (a name, a function call,
 * a quoted string, a parenthesised group, a date, a ?), "&", and anything
 * else. Jet's "&" becomes "||"; as Jet treats a Null operand of "&" as
 * empty text, each operand next to "&" that could be Null is wrapped in
 * IFNULL(x,'').
 */
enum { P_BLANK, P_OPERAND, P_AMP, P_OTHER };

typedef struct {
    int kind, maybe_null;
    size_t off, len; /* in the level's text buffer */
} Piece;

static void rewrite_level(const char *s, size_t n, size_t *pos, Buf *out,
                          int nested)
{
    Buf text = {0};
    Piece *pc = NULL;
    size_t np = 0, cap = 0, i = *pos;

    while (i < n && !(nested && s[i] == ')') && !text.oom) {
        unsigned char ch = s[i];
        Piece p = {P_OTHER, 0, text.n, 0};
        size_t e;

        if (isspace(ch)) {
            e = skip_ws(s, i, n);
            put(&text, s + i, e - i);
            p.kind = P_BLANK;
        } else if (ch == '\'') {
            e = quoted_end(s, i, n);
            put(&text, s + i, e - i);
            p.kind = P_OPERAND;
        } else if (ch == '(') {
            e = i + 1;
            put(&text, "(", 1);
            rewrite_level(s, n, &e, &text, 1);
            if (e < n)
                e++;
            put(&text, ")", 1);
            p.kind = P_OPERAND;
            p.maybe_null = 1;
        } else if (ch == '[' || ch == '"' || ch == '`' || wordch(ch)) {
            e = name_end(s, i, n);
            put(&text, s + i, e - i);
            if (word_in(s, i, e, sql_keywords)) {
                p.kind = P_OTHER;
            } else {
                p.kind = P_OPERAND;
                p.maybe_null = !isdigit(ch);
                size_t f = skip_ws(s, e, n);
                if (f < n && s[f] == '(') { /* a function call */
                    put(&text, s + e, f - e + 1);
                    e = f + 1;
                    rewrite_level(s, n, &e, &text, 1);
                    if (e < n)
                        e++;
                    put(&text, ")", 1);
                    p.maybe_null = 1;
                }
            }
        } else if (ch == '#' && (e = date_literal(s, i, n, &text)) != 0) {
            p.kind = P_OPERAND;
        } else if (ch == '&') {
            e = i + 1;
            p.kind = P_AMP;
        } else {
            e = i + 1;
            put(&text, s + i, 1);
            p.kind = ch == '?' ? P_OPERAND : P_OTHER;
            p.maybe_null = ch == '?';
        }
        p.len = text.n - p.off;
        if (np == cap) {
            Piece *q = realloc(pc, (cap = cap * 2 + 16) * sizeof *pc);
            if (!q) {
                text.oom = 1;
                break;
            }
            pc = q;
        }
        pc[np++] = p;
        i = e;
    }

    for (size_t k = 0; k < np && !text.oom; k++) {
        if (pc[k].kind == P_AMP) {
            puts_(out, "||");
            continue;
        }
        int wrap = 0;
        if (pc[k].kind == P_OPERAND && pc[k].maybe_null) {
            size_t a = k, b = k + 1;
            while (a > 0 && pc[a - 1].kind == P_BLANK)
                a--;
            while (b < np && pc[b].kind == P_BLANK)
                b++;
            wrap = (a > 0 && pc[a - 1].kind == P_AMP) ||
                   (b < np && pc[b].kind == P_AMP);
        }
        if (wrap)
            puts_(out, "IFNULL(");
        put(out, text.p + pc[k].off, pc[k].len);
        if (wrap)
            puts_(out, ",'')");
    }
    if (text.oom)
        out->oom = 1;
    free(text.p);
    free(pc);
    *pos = i;
}

/*
 * Writes the column definition s[a..b) ("Name Type[(n)] ...") with its Jet
 * type translated as told at the top of this file. Table constraints are
 * written unchanged.
 */
static void column_def(const char *s, size_t a, size_t b, Buf *out)
{
    static const char *const constraint[] = {"CONSTRAINT", "PRIMARY", "UNIQUE",
                                             "FOREIGN", "CHECK", NULL};
    static const char *const date[] = {"datetime", "date", "time", NULL};
    static const char *const longint[] = {"long", NULL};
    static const char *const text[] = {"varchar", "char", "text", "memo",
                                       NULL};
    size_t n0 = name_end(s, a, b), t0 = skip_ws(s, n0, b), t1 = t0, e;

    while (t1 < b && wordch((unsigned char)s[t1]))
        t1++;
    if (word_in(s, a, n0, constraint) || t1 == t0) {
        put(out, s + a, b - a);
        return;
    }
    put(out, s + a, t0 - a);
    if (word_in(s, t0, t1, date)) {
        puts_(out, "TEXT");
    } else if (word_in(s, t0, t1, longint)) {
        puts_(out, "INTEGER");
    } else if (word_in(s, t0, t1, text)) {
        e = skip_ws(s, t1, b);
        if (e < b && s[e] == '(') {
            while (e < b && s[e] != ')')
                e++;
            if (e < b)
                e++;
            t1 = e;
        }
        put(out, s + t0, t1 - t0);
        puts_(out, " COLLATE NOCASE");
    } else {
        put(out, s + t0, t1 - t0);
    }
    put(out, s + t1, b - t1);
}

/* End of one item of a list at s[i]: the first "," or ")" outside quotes
   and parentheses, or n. */
static size_t item_end(const char *s, size_t i, size_t n)
{
    int depth = 0;
    while (i < n && !(depth == 0 && (s[i] == ',' || s[i] == ')'))) {
        if (s[i] == '\'' || s[i] == '"' || s[i] == '[' || s[i] == '`') {
            i = quoted_end(s, i, n);
            continue;
        }
        if (s[i] == '(')
            depth++;
        else if (s[i] == ')')
            depth--;
        i++;
    }
    return i;
}

/* Splits s[i..n) into its items (item_end), up to the ")" that closes the
   list or the end, and writes each piece through column_def, with its
   blanks around kept; returns the end. */
static size_t column_list(const char *s, size_t i, size_t n, Buf *out)
{
    while (i < n && s[i] != ')') {
        size_t start = i, a, b;
        i = item_end(s, i, n);
        a = skip_ws(s, start, i);
        b = i;
        while (b > a && isspace((unsigned char)s[b - 1]))
            b--;
        put(out, s + start, a - start);
        column_def(s, a, b, out);
        put(out, s + b, i - b);
        if (i < n && s[i] == ',')
            put(out, s + i++, 1);
    }
    return i;
}

/* CREATE TABLE t (columns) with the column types translated; 1 if done. */
static int rewrite_create(const char *s, size_t n, Buf *out)
{
    size_t i = skip_ws(s, 0, n), e;

    if (!(e = keyword(s, i, n, "CREATE")))
        return 0;
    if (!(e = keyword(s, skip_ws(s, e, n), n, "TABLE")))
        return 0;
    e = name_end(s, skip_ws(s, e, n), n);
    i = skip_ws(s, e, n);
    if (i >= n || s[i] != '(')
        return 0;
    put(out, s, i + 1);
    i = column_list(s, i + 1, n, out);
    put(out, s + i, n - i);
    return 1;
}

/*
 * Jet DDL that SQLite does not take:
 *   ALTER TABLE t ALTER COLUMN ...   SQLite columns have no fixed type, so
 *                                    it is accepted and does nothing;
 *   ALTER TABLE t ADD [COLUMN] a T, b T   becomes one ALTER TABLE per column
 *                                    (with the type translated by column_def).
 * Returns 1 when s was handled (the result is in out), else 0.
 */
static int rewrite_alter(const char *s, size_t n, Buf *out)
{
    size_t i = skip_ws(s, 0, n), t0, t1, e;

    if (!(e = keyword(s, i, n, "ALTER")))
        return 0;
    if (!(e = keyword(s, skip_ws(s, e, n), n, "TABLE")))
        return 0;
    t0 = skip_ws(s, e, n);
    t1 = name_end(s, t0, n);
    if (t1 == t0)
        return 0;
    i = skip_ws(s, t1, n);
    if (keyword(s, i, n, "ALTER")) {
        puts_(out, "SELECT 1 WHERE 0");
        return 1;
    }
    if (!(e = keyword(s, i, n, "ADD")))
        return 0;
    i = skip_ws(s, e, n);
    if (keyword(s, i, n, "CONSTRAINT") || keyword(s, i, n, "PRIMARY"))
        return 0;
    while (n > i && (isspace((unsigned char)s[n - 1]) || s[n - 1] == ';'))
        n--;
    /* one ALTER TABLE per item of the column list */
    while (i < n) {
        size_t start, end;
        i = skip_ws(s, i, n);
        if ((e = keyword(s, i, n, "COLUMN")))
            i = skip_ws(s, e, n);
        start = i;
        i = item_end(s, i, n);
        end = i;
        while (end > start && isspace((unsigned char)s[end - 1]))
            end--;
        if (end > start) {
            if (out->n)
                puts_(out, "; ");
            puts_(out, "ALTER TABLE ");
            put(out, s + t0, t1 - t0);
            puts_(out, " ADD COLUMN ");
            column_def(s, start, end, out);
        }
        if (i < n)
            i++; /* the comma */
    }
    return 1;
}

/* Jet SQL to SQLite SQL; a new string to free, or NULL if out of memory. */
static char *jet_to_sqlite(const char *sql, size_t n)
{
    Buf alt = {0}, out = {0};
    size_t pos = 0;

    if (rewrite_alter(sql, n, &alt) || rewrite_create(sql, n, &alt)) {
        if (alt.oom)
            return NULL;
        sql = alt.p;
        n = alt.n;
    }
    puts_(&out, "");
    rewrite_level(sql, n, &pos, &out, 0);
    free(alt.p);
    if (out.oom) {
        free(out.p);
        return NULL;
    }
    return out.p;
}

static SQLRETURN run_translated(sqltext_fn fn, SQLHSTMT stmt, SQLCHAR *sql,
                                SQLINTEGER len)
{
    char *t;
    SQLRETURN rc;

    if (!fn)
        return SQL_ERROR;
    if (!sql)
        return fn(stmt, sql, len);
    t = jet_to_sqlite((const char *)sql,
                      len == SQL_NTS ? strlen((const char *)sql) : (size_t)len);
    if (!t)
        return SQL_ERROR;
    if (getenv("JETODBC_TRACE"))
        fprintf(stderr, "jetodbc: %s\n", t);
    rc = fn(stmt, (SQLCHAR *)t, SQL_NTS);
    free(t);
    return rc;
}

SQLRETURN SQL_API SQLExecDirect(SQLHSTMT stmt, SQLCHAR *sql, SQLINTEGER len)
{
    pthread_once(&real_once, find_real);
    return run_translated(real_execdirect, stmt, sql, len);
}

SQLRETURN SQL_API SQLPrepare(SQLHSTMT stmt, SQLCHAR *sql, SQLINTEGER len)
{
    pthread_once(&real_once, find_real);
    return run_translated(real_prepare, stmt, sql, len);
}

/* ------------------------------------------------------------------ */
/* Connecting                                                          */

/*
 * Finds key (any case) in "k1=v1;k2={v2};..." and copies its value, without
 * braces and surrounding blanks, into val. Returns 1 if found.
 */
static int conn_value(const char *s, const char *key, char *val, size_t max)
{
    size_t klen = strlen(key);

    while (*s) {
        const char *k, *v, *ve;
        while (*s == ';' || isspace((unsigned char)*s))
            s++;
        k = s;
        while (*s && *s != '=' && *s != ';')
            s++;
        if (*s != '=')
            continue;
        ve = s;
        while (ve > k && isspace((unsigned char)ve[-1]))
            ve--;
        int match = (size_t)(ve - k) == klen && strncasecmp(k, key, klen) == 0;
        s++;
        while (isspace((unsigned char)*s))
            s++;
        v = s;
        if (*s == '{') {
            v = ++s;
            while (*s && *s != '}')
                s++;
            ve = s;
            if (*s)
                s++;
            while (*s && *s != ';')
                s++;
        } else {
            while (*s && *s != ';')
                s++;
            ve = s;
            while (ve > v && isspace((unsigned char)ve[-1]))
                ve--;
        }
        if (match) {
            size_t len = (size_t)(ve - v);
            if (len >= max)
                return 0;
            memcpy(val, v, len);
            val[len] = 0;
            return 1;
        }
    }
    return 0;
}

SQLRETURN SQL_API SQLDriverConnect(SQLHDBC dbc, SQLHWND hwnd, SQLCHAR *in,
                                   SQLSMALLINT inlen, SQLCHAR *out,
                                   SQLSMALLINT outmax, SQLSMALLINT *outlen,
                                   SQLUSMALLINT completion)
{
    char *conn, file[1024], conn2[2400];
    Dl_info self;
    size_t n;
    int found;

    pthread_once(&real_once, find_real);
    if (!real_connect || !in)
        return SQL_ERROR;
    n = inlen == SQL_NTS ? strlen((char *)in) : (size_t)inlen;
    if (!(conn = malloc(n + 1)))
        return SQL_ERROR;
    memcpy(conn, in, n);
    conn[n] = 0;
    found = conn_value(conn, "Dbq", file, sizeof file) ||
            conn_value(conn, "Database", file, sizeof file);
    free(conn);
    if (!found || !file[0] || !dladdr((void *)&sqlite3_extension_init, &self) ||
        !self.dli_fname)
        return SQL_ERROR;

    /* Jet does not create a missing database: NoCreat makes SQLite refuse
       it too ("connect failed", SQLite error 14, on the connection handle).
       The password is not passed on: the SQLite file has none. */
    snprintf(conn2, sizeof conn2, "Database=%s;NoCreat=1;LoadExt=%s;", file,
             self.dli_fname);
    return real_connect(dbc, hwnd, (SQLCHAR *)conn2, SQL_NTS, out, outmax,
                        outlen, completion);
}

/* ------------------------------------------------------------------ */
/* The Jet functions, as a SQLite extension                           */

/*
 * Parses text as a number the way Jet's IsNumeric accepts it: blanks around,
 * a sign, digits with one decimal point ('.' or ','), an exponent.
 */
static int jet_number(const char *s, double *v)
{
    char buf[64];
    size_t k = 0;
    int digits_seen = 0, point = 0;

    if (!s)
        return 0;
    while (isspace((unsigned char)*s))
        s++;
    if (*s == '+' || *s == '-')
        buf[k++] = *s++;
    for (; *s && k < sizeof buf - 8; s++) {
        if (isdigit((unsigned char)*s)) {
            buf[k++] = *s;
            digits_seen = 1;
        } else if ((*s == '.' || *s == ',') && !point) {
            buf[k++] = '.';
            point = 1;
        } else {
            break;
        }
    }
    if (!digits_seen)
        return 0;
    if (*s == 'e' || *s == 'E') {
        const char *e = s + 1;
        size_t k0 = k;
        buf[k++] = 'e';
        if (*e == '+' || *e == '-')
            buf[k++] = *e++;
        if (!isdigit((unsigned char)*e)) {
            k = k0;
        } else {
            while (isdigit((unsigned char)*e) && k < sizeof buf - 1)
                buf[k++] = *e++;
            s = e;
        }
    }
    while (isspace((unsigned char)*s))
        s++;
    if (*s)
        return 0;
    buf[k] = 0;
    *v = strtod(buf, NULL);
    return 1;
}

/* The value as a number, if it is one or is text that reads as one. */
static int value_number(sqlite3_value *x, double *v)
{
    switch (sqlite3_value_type(x)) {
    case SQLITE_INTEGER:
    case SQLITE_FLOAT:
        *v = sqlite3_value_double(x);
        return 1;
    case SQLITE_TEXT:
        return jet_number((const char *)sqlite3_value_text(x), v);
    default:
        return 0;
    }
}

/* IIf(cond, a, b): a when cond is true (not Null, not zero), else b. */
static void fn_iif(sqlite3_context *ctx, int argc, sqlite3_value **argv)
{
    double v;
    int truth = 0;
    const char *t;

    (void)argc;
    if (value_number(argv[0], &v))
        truth = v != 0;
    else if (sqlite3_value_type(argv[0]) == SQLITE_TEXT) {
        t = (const char *)sqlite3_value_text(argv[0]);
        truth = strcasecmp(t, "true") == 0 || strcasecmp(t, "yes") == 0;
    }
    sqlite3_result_value(ctx, argv[truth ? 1 : 2]);
}

/* IsNumeric(x): 1 (SQLite's TRUE) for a number or numeric text, else 0. */
static void fn_isnumeric(sqlite3_context *ctx, int argc, sqlite3_value **argv)
{
    double v;
    (void)argc;
    sqlite3_result_int(ctx, value_number(argv[0], &v));
}

/*
 * CLng(x): x rounded to a whole number (halves to even, as Jet does),
 * given as text such as '12', so that it compares equal to '12' as Jet's
 * number would. Null or non-numeric x gives Null (SQLite evaluates both
 * branches of IIf, so this must not fail).
 */
static void fn_clng(sqlite3_context *ctx, int argc, sqlite3_value **argv)
{
    double v;
    char text[64];

    (void)argc;
    if (sqlite3_value_type(argv[0]) == SQLITE_INTEGER) {
        snprintf(text, sizeof text, "%lld",
                 (long long)sqlite3_value_int64(argv[0]));
    } else if (value_number(argv[0], &v) && isfinite(v)) {
        v = nearbyint(v);
        if (v == 0)
            v = 0; /* no "-0" */
        snprintf(text, sizeof text, "%.0f", v);
    } else {
        sqlite3_result_null(ctx);
        return;
    }
    sqlite3_result_text(ctx, text, -1, SQLITE_TRANSIENT);
}

/* CStr(x): x as text; Null stays Null. */
static void fn_cstr(sqlite3_context *ctx, int argc, sqlite3_value **argv)
{
    char text[64];
    double v;

    (void)argc;
    switch (sqlite3_value_type(argv[0])) {
    case SQLITE_NULL:
        sqlite3_result_null(ctx);
        return;
    case SQLITE_FLOAT:
        v = sqlite3_value_double(argv[0]);
        if (v == floor(v) && fabs(v) < 1e15)
            snprintf(text, sizeof text, "%.0f", v);
        else
            snprintf(text, sizeof text, "%.15g", v);
        sqlite3_result_text(ctx, text, -1, SQLITE_TRANSIENT);
        return;
    default:
        sqlite3_result_text(ctx, (const char *)sqlite3_value_text(argv[0]), -1,
                            SQLITE_TRANSIENT);
    }
}

/* Byte offset of the UTF-8 character number chars (from 0) in s. */
static const char *utf8_skip(const char *s, long long chars)
{
    while (*s && chars > 0) {
        s++;
        while (((unsigned char)*s & 0xC0) == 0x80)
            s++;
        chars--;
    }
    return s;
}

/* Mid(s, start[, len]): len characters (or the rest) from start (1-based). */
static void fn_mid(sqlite3_context *ctx, int argc, sqlite3_value **argv)
{
    const char *s, *a, *b;
    long long start, len = -1;

    if (sqlite3_value_type(argv[0]) == SQLITE_NULL ||
        sqlite3_value_type(argv[1]) == SQLITE_NULL ||
        (argc > 2 && sqlite3_value_type(argv[2]) == SQLITE_NULL)) {
        sqlite3_result_null(ctx);
        return;
    }
    s = (const char *)sqlite3_value_text(argv[0]);
    start = sqlite3_value_int64(argv[1]);
    if (argc > 2)
        len = sqlite3_value_int64(argv[2]);
    if (!s || start < 1 || (argc > 2 && len < 0)) {
        sqlite3_result_null(ctx);
        return;
    }
    a = utf8_skip(s, start - 1);
    b = len < 0 ? a + strlen(a) : utf8_skip(a, len);
    sqlite3_result_text(ctx, a, (int)(b - a), SQLITE_TRANSIENT);
}

/* Chr(n): the character with code n (written in UTF-8). */
static void fn_chr(sqlite3_context *ctx, int argc, sqlite3_value **argv)
{
    long long c;
    unsigned char t[4];
    int k;

    (void)argc;
    c = sqlite3_value_int64(argv[0]);
    if (sqlite3_value_type(argv[0]) == SQLITE_NULL || c < 0 || c > 0x10FFFF) {
        sqlite3_result_null(ctx);
        return;
    }
    if (c < 0x80) {
        t[0] = (unsigned char)c, k = 1;
    } else if (c < 0x800) {
        t[0] = 0xC0 | (c >> 6), t[1] = 0x80 | (c & 0x3F), k = 2;
    } else if (c < 0x10000) {
        t[0] = 0xE0 | (c >> 12), t[1] = 0x80 | ((c >> 6) & 0x3F);
        t[2] = 0x80 | (c & 0x3F), k = 3;
    } else {
        t[0] = 0xF0 | (c >> 18), t[1] = 0x80 | ((c >> 12) & 0x3F);
        t[2] = 0x80 | ((c >> 6) & 0x3F), t[3] = 0x80 | (c & 0x3F), k = 4;
    }
    sqlite3_result_text(ctx, (const char *)t, k, SQLITE_TRANSIENT);
}

int sqlite3_extension_init(sqlite3 *db, char **err,
                           const sqlite3_api_routines *api)
{
    static const struct {
        const char *name;
        int args;
        void (*fn)(sqlite3_context *, int, sqlite3_value **);
    } fns[] = {
        {"IIf", 3, fn_iif},   {"IsNumeric", 1, fn_isnumeric},
        {"CLng", 1, fn_clng}, {"CStr", 1, fn_cstr},
        {"Mid", 2, fn_mid},   {"Mid", 3, fn_mid},
        {"Chr", 1, fn_chr},
    };
    int rc = SQLITE_OK;

    (void)err;
    SQLITE_EXTENSION_INIT2(api);
    for (size_t i = 0; i < sizeof fns / sizeof fns[0] && rc == SQLITE_OK; i++)
        rc = sqlite3_create_function(db, fns[i].name, fns[i].args,
                                     SQLITE_UTF8 | SQLITE_DETERMINISTIC, NULL,
                                     fns[i].fn, NULL, NULL);
    return rc;
}
