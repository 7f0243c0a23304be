/* Stand-in for user32.dll's SendMessage, which this machine does not have. It hands the message
 * to Mono's own Windows Forms (System.Windows.Forms.XplatUI.SendMessage), which runs the window's
 * WndProc on the window's thread. It runs inside the mono process, which exports the few mono_*
 * functions declared here. */
#include <stdint.h>
#include <stddef.h>

extern void *mono_image_loaded(const char *name);
extern void *mono_class_from_name(void *image, const char *name_space, const char *name);
extern void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
extern void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);
extern void *mono_object_unbox(void *obj);

static void *send_message;

intptr_t SendMessage(intptr_t hwnd, uint32_t msg, intptr_t wparam, intptr_t lparam)
{
    if (!send_message) {
        void *image = mono_image_loaded("System.Windows.Forms");
        void *xplatui = image ? mono_class_from_name(image, "System.Windows.Forms", "XplatUI") : NULL;
        send_message = xplatui ? mono_class_get_method_from_name(xplatui, "SendMessage", 4) : NULL;
        if (!send_message)
            return 0;
    }
    void *args[] = {&hwnd, &msg, &wparam, &lparam};
    void *exc = NULL;
    void *result = mono_runtime_invoke(send_message, NULL, args, &exc);
    return result && !exc ? *(intptr_t *)mono_object_unbox(result) : 0;
}
