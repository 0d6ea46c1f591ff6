/* Stand-in for the Windows camera libraries, which these machines lack: the avicap32.dll and user32
 * functions that Form2 calls. Mono loads it as libavicap32.so and, through the libuser32.so link
 * beside it, as libuser32.so. The cameras are the image files in the folder that the environment
 * variable DRALERA_CAMERAS names, in name order; a grabbed frame is the connected camera's file read
 * afresh, and WM_CAP_EDIT_COPY puts it on the clipboard as a Bitmap through Mono's embedding API. */
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>
#include <mono/metadata/appdomain.h>
#include <mono/metadata/debug-helpers.h>

#define WM_CAP_DRIVER_CONNECT 0x40A
#define WM_CAP_DRIVER_DISCONNECT 0x40B
#define WM_CAP_EDIT_COPY 0x41E
#define GRAB_FRAME_NOSTOP 1085

static struct dirent **cameras;
static int camera_count;
static int windows;
static char connected[4096];  /* the connected camera's file, empty when none is connected */
static uint32_t frame;        /* GC handle of the last grabbed frame, 0 when there is none */

static int is_image(const struct dirent *entry)
{
    const char *extensions[] = { ".png", ".jpg", ".jpeg", ".bmp", ".gif" };
    const char *dot = strrchr(entry->d_name, '.');
    for (size_t i = 0; dot && i < sizeof extensions / sizeof *extensions; i++)
        if (strcasecmp(dot, extensions[i]) == 0)
            return 1;
    return 0;
}

/* A class of a loaded assembly named as its namespace (System.Drawing, System.Windows.Forms). */
static MonoClass *class_of(const char *space, const char *name)
{
    return mono_class_from_name(mono_image_loaded(space), space, name);
}

/* Calls a method of the class; returns the exception it threw, or NULL. */
static MonoObject *invoke(MonoClass *klass, const char *signature, void *self, void **args)
{
    MonoMethodDesc *description = mono_method_desc_new(signature, 0);
    MonoMethod *method = mono_method_desc_search_in_class(description, klass);
    MonoObject *exception = NULL;
    mono_method_desc_free(description);
    mono_runtime_invoke(method, self, args, &exception);
    return exception;
}

static void drop_frame(void)
{
    if (frame)
        mono_gchandle_free(frame);
    frame = 0;
}

static void release(void)
{
    connected[0] = 0;
    drop_frame();
}

int capGetDriverDescriptionA(short driver, char *name, int name_size, char *version, int version_size)
{
    const char *folder = getenv("DRALERA_CAMERAS");
    if (driver == 0) {  /* a new listing reads the folder again */
        while (camera_count > 0)
            free(cameras[--camera_count]);
        free(cameras);
        cameras = NULL;
        camera_count = folder ? scandir(folder, &cameras, is_image, alphasort) : 0;
        if (camera_count < 0)
            camera_count = 0;
    }
    if (driver < 0 || driver >= camera_count)
        return 0;
    snprintf(name, name_size, "%s", cameras[driver]->d_name);
    return 1;
}

int capCreateCaptureWindowA(const char *window_name, int style, int x, int y, int width, int height,
                            int parent, int id)
{
    return ++windows;
}

int SendMessageA(int window, int message, int wparam, void *lparam)
{
    MonoDomain *domain = mono_domain_get();
    switch (message) {
    case WM_CAP_DRIVER_CONNECT:
        release();
        if (wparam < 0 || wparam >= camera_count)
            return 0;
        snprintf(connected, sizeof connected, "%s/%s", getenv("DRALERA_CAMERAS"), cameras[wparam]->d_name);
        if (access(connected, R_OK) != 0)
            connected[0] = 0;
        return connected[0] != 0;
    case WM_CAP_DRIVER_DISCONNECT:
        release();
        return 1;
    case GRAB_FRAME_NOSTOP: {
        if (!connected[0])
            return 0;
        MonoClass *bitmap_class = class_of("System.Drawing", "Bitmap");
        MonoObject *bitmap = mono_object_new(domain, bitmap_class);
        void *args[] = { mono_string_new(domain, connected) };
        if (invoke(bitmap_class, ":.ctor(string)", bitmap, args))
            return 0;
        drop_frame();
        frame = mono_gchandle_new(bitmap, 0);
        return 1;
    }
    case WM_CAP_EDIT_COPY: {
        if (!frame)
            return 0;
        void *args[] = { mono_string_new(domain, "System.Drawing.Bitmap"), mono_gchandle_get_target(frame) };
        return invoke(class_of("System.Windows.Forms", "Clipboard"), ":SetData(string,object)", NULL, args) == NULL;
    }
    default:  /* scale, preview rate and preview are accepted */
        return 1;
    }
}

int DestroyWindow(int window)
{
    release();
    return 1;
}
