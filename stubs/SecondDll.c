/* Stand-in for SecondDll.dll, the Windows library that Form1's buttons call, which can't be had
 * here: a small replacement written from those callers, with GTK 2 for its windows and pickers,
 * the toolkit that Mono's Windows Forms already loads into the process (GTK 3 can't share it).
 * It holds only the functions that the buttons call. Built into libSecondDll.so, which Mono's
 * DllImport finds for "SecondDll.dll". */
#define GLIB_DISABLE_DEPRECATION_WARNINGS /* GTK 2's own headers use what GLib has since deprecated */
#include <gtk/gtk.h>

typedef struct { GtkWidget *win, *img; } Pane;
typedef struct Call Call;
struct Call { void (*fn)(Call *); const char *path; int stretch, x, y, w, h, mill, on, ret; gboolean done; };

static Pane sa, timed;
static GMutex lock;
static GCond cond;
static GPtrArray *files;
static guint shown, timer;
static gboolean paused;
static Call play_area;

/* Every call is run on the GTK thread, started by the first call; the caller waits until the X server has it. */
static gpointer loop(gpointer unused)
{
    gtk_init(NULL, NULL);
    gtk_main();
    return NULL;
}

static gboolean run(gpointer data)
{
    Call *c = data;
    c->fn(c);
    gdk_flush();
    g_mutex_lock(&lock);
    c->done = TRUE;
    g_cond_broadcast(&cond);
    g_mutex_unlock(&lock);
    return G_SOURCE_REMOVE;
}

static int call(void (*fn)(Call *), Call *c)
{
    static gsize started;
    if (g_once_init_enter(&started)) {
        g_thread_new("SecondDll", loop, NULL);
        g_once_init_leave(&started, 1);
    }
    c->fn = fn;
    g_idle_add(run, c);
    g_mutex_lock(&lock);
    while (!c->done)
        g_cond_wait(&cond, &lock);
    g_mutex_unlock(&lock);
    return c->ret;
}

static void make(Pane *p, const char *title)
{
    if (p->win)
        return;
    p->win = gtk_window_new(GTK_WINDOW_TOPLEVEL);
    gtk_window_set_title(GTK_WINDOW(p->win), title);
    gtk_window_set_decorated(GTK_WINDOW(p->win), FALSE);
    p->img = gtk_image_new();
    gtk_misc_set_alignment(GTK_MISC(p->img), 0, 0);
    gtk_container_add(GTK_CONTAINER(p->win), p->img);
    gtk_widget_show(p->img);
    gtk_widget_realize(p->win);
}

static void destroy(Pane *p)
{
    if (p->win)
        gtk_widget_destroy(p->win);
    p->win = NULL;
}

/* IsStretch 1 scales the picture to the area, 0 shows it at its own size; 0 when it can't be read. */
static int show(Pane *p, Call *c)
{
    GdkPixbuf *pb = c->stretch ? gdk_pixbuf_new_from_file_at_scale(c->path, c->w, c->h, FALSE, NULL)
                               : gdk_pixbuf_new_from_file(c->path, NULL);
    if (!pb)
        return 0;
    gtk_window_move(GTK_WINDOW(p->win), c->x, c->y);
    gtk_window_resize(GTK_WINDOW(p->win), c->w, c->h);
    gtk_image_set_from_pixbuf(GTK_IMAGE(p->img), pb);
    g_object_unref(pb);
    return 1;
}

/* Opens the window if it isn't open, placed before it is shown. */
static void sa_show(Call *c)
{
    gboolean opened = !sa.win;
    make(&sa, "sa");
    c->ret = show(&sa, c);
    if (opened)
        gtk_widget_show(sa.win);
}

static void stop(Call *c)
{
    if (timer)
        g_source_remove(timer);
    timer = 0;
    paused = FALSE;
    g_clear_pointer(&files, g_ptr_array_unref);
}

static gboolean tick(gpointer unused)
{
    if (!paused) {
        shown = (shown + 1) % files->len;
        play_area.path = g_ptr_array_index(files, shown);
        sa_show(&play_area);
    }
    return G_SOURCE_CONTINUE;
}

static gint by_name(gconstpointer a, gconstpointer b)
{
    gchar *ka = g_utf8_collate_key_for_filename(*(char **)a, -1);
    gchar *kb = g_utf8_collate_key_for_filename(*(char **)b, -1);
    gint r = g_strcmp0(ka, kb);
    g_free(ka);
    g_free(kb);
    return r;
}

/* Plays the pictures in natural name order, one every mill ms, from the first again after the last. */
static void play(GPtrArray *list, Call *c)
{
    stop(c);
    if (!list->len) {
        g_ptr_array_unref(list);
        return;
    }
    g_ptr_array_sort(list, by_name);
    files = list;
    shown = list->len - 1;
    play_area = *c;
    tick(NULL);
    timer = g_timeout_add(c->mill, tick, NULL);
}

static void play_folder(Call *c)
{
    GPtrArray *list = g_ptr_array_new_with_free_func(g_free);
    GDir *dir = g_dir_open(c->path, 0, NULL);
    const char *name;
    while (dir && (name = g_dir_read_name(dir)))
        g_ptr_array_add(list, g_build_filename(c->path, name, NULL));
    if (dir)
        g_dir_close(dir);
    play(list, c);
}

/* The pickers open in the current folder, where relative paths are read. They are modal: the call
 * returns when they close; Cancel plays nothing. */
static GtkWidget *picker(const char *title, GtkFileChooserAction action)
{
    GtkWidget *d = gtk_file_chooser_dialog_new(title, NULL, action, "_Cancel", GTK_RESPONSE_CANCEL,
                                               "_Open", GTK_RESPONSE_ACCEPT, NULL);
    gchar *here = g_get_current_dir();
    gtk_file_chooser_set_current_folder(GTK_FILE_CHOOSER(d), here);
    g_free(here);
    return d;
}

static void pick_folder(Call *c)
{
    GtkWidget *d = picker("Select a folder", GTK_FILE_CHOOSER_ACTION_SELECT_FOLDER);
    if (gtk_dialog_run(GTK_DIALOG(d)) == GTK_RESPONSE_ACCEPT) {
        gchar *path = gtk_file_chooser_get_filename(GTK_FILE_CHOOSER(d));
        c->path = path;
        play_folder(c);
        g_free(path);
    }
    gtk_widget_destroy(d);
}

static void pick_files(Call *c)
{
    GtkWidget *d = picker("Select files", GTK_FILE_CHOOSER_ACTION_OPEN);
    gtk_file_chooser_set_select_multiple(GTK_FILE_CHOOSER(d), TRUE);
    if (gtk_dialog_run(GTK_DIALOG(d)) == GTK_RESPONSE_ACCEPT) {
        GPtrArray *list = g_ptr_array_new_with_free_func(g_free);
        GSList *names = gtk_file_chooser_get_filenames(GTK_FILE_CHOOSER(d));
        for (GSList *n = names; n; n = n->next)
            g_ptr_array_add(list, n->data);
        g_slist_free(names);
        play(list, c);
    }
    gtk_widget_destroy(d);
}

static void pause_play(Call *c) { paused = TRUE; }
static void resume_play(Call *c) { paused = FALSE; }
static void sa_visible(Call *c) { if (sa.win) gtk_widget_set_visible(sa.win, c->on); }
static void sa_close(Call *c) { stop(c); destroy(&sa); }
static void timed_make(Call *c) { make(&timed, "Timeout"); }
static void timed_visible(Call *c) { if (timed.win) gtk_widget_set_visible(timed.win, c->on); }
static void timed_close(Call *c) { destroy(&timed); }
static void timed_show(Call *c) { c->ret = timed.win ? show(&timed, c) : 0; }

int saShowImageFromFilePath(char *path, int IsStretch, int DesX, int DesY, int DesWidth, int DesHeight, int IsRGB)
{
    Call c = { .path = path, .stretch = IsStretch, .x = DesX, .y = DesY, .w = DesWidth, .h = DesHeight };
    return call(sa_show, &c);
}

void saShowWindow(int IsShow) { call(sa_visible, &(Call){ .on = IsShow }); }
void saCloseWindow(void) { call(sa_close, &(Call){ 0 }); }
void saPauseShow(void) { call(pause_play, &(Call){ 0 }); }
void saResumeShow(void) { call(resume_play, &(Call){ 0 }); }
void saStopShow(void) { call(stop, &(Call){ 0 }); }

void saShowImageFromFolderPath(char *path, int IsStretch, int DesX, int DesY, int DesWidth, int DesHeight, int uMill, int IsRGB)
{
    call(play_folder, &(Call){ .path = path, .stretch = IsStretch, .x = DesX, .y = DesY, .w = DesWidth, .h = DesHeight, .mill = uMill });
}

void saShowImageFromFolder(int IsStretch, int DesX, int DesY, int DesWidth, int DesHeight, int uMill, int IsRGB)
{
    call(pick_folder, &(Call){ .stretch = IsStretch, .x = DesX, .y = DesY, .w = DesWidth, .h = DesHeight, .mill = uMill });
}

void saShowImageFromSelector(int IsStretch, int DesX, int DesY, int DesWidth, int DesHeight, int uMill, int IsRGB)
{
    call(pick_files, &(Call){ .stretch = IsStretch, .x = DesX, .y = DesY, .w = DesWidth, .h = DesHeight, .mill = uMill });
}

void Timeout_CreateWindow(void) { call(timed_make, &(Call){ 0 }); }
void Timeout_CloseWindow(void) { call(timed_close, &(Call){ 0 }); }
void Timeout_ShowWindow(int isShow) { call(timed_visible, &(Call){ .on = isShow }); }

/* Shows the picture for uMill ms, spent on the caller's thread; 0 at once when it can't be read. */
int Timeout_ShowImageFromFilePath(char *path, int IsStretch, int DesX, int DesY, int DesWidth, int DesHeight, int IsRGB, int uMill)
{
    Call c = { .path = path, .stretch = IsStretch, .x = DesX, .y = DesY, .w = DesWidth, .h = DesHeight };
    if (!call(timed_show, &c))
        return 0;
    g_usleep((gulong)uMill * 1000);
    return 1;
}
