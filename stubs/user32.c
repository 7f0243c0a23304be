/* Stand-in for user32.dll's SendMessage, which this machine does not have. Like SendMessage, it
 * runs the window's WndProc on the window's thread and waits for its answer: it hands Mono's own
 * Windows Forms message entry, NativeWindow.WndProc, to Control.Invoke on the window's control.
 * It runs inside the mono process, which exports the few mono_* functions declared here. */
#include <stdint.h>
#include <stddef.h>

extern void *mono_image_loaded(const char *name);
extern void *mono_get_corlib(void);
extern void *mono_domain_get(void);
extern void *mono_class_from_name(void *image, const char *name_space, const char *name);
extern void *mono_class_get_type(void *klass);
extern void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
extern void *mono_type_get_object(void *domain, void *type);
extern void *mono_method_get_object(void *domain, void *method, void *refclass);
extern void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);
extern void *mono_get_object_class(void);
extern void *mono_get_intptr_class(void);
extern void *mono_value_box(void *domain, void *klass, void *value);
extern void *mono_array_new(void *domain, void *element_class, uintptr_t length);
extern char *mono_array_addr_with_size(void *array, int size, uintptr_t index);
extern void mono_gc_wbarrier_set_arrayref(void *array, void *slot, void *value);
extern uint32_t mono_gchandle_new(void *obj, int pinned);
extern void *mono_gchandle_get_target(uint32_t handle);
extern void *mono_object_unbox(void *obj);

#define FORMS "System.Windows.Forms"

static void *from_handle, *invoke, *msg_class;
static uint32_t window_proc; /* a delegate on NativeWindow.WndProc, held for the process */

static int find_forms(void)
{
    void *image = mono_image_loaded(FORMS);
    if (!image)
        return 0;
    void *control = mono_class_from_name(image, FORMS, "Control");
    void *native_window = mono_class_from_name(image, FORMS, "NativeWindow");
    void *proc_type = mono_class_from_name(image, FORMS, "XplatUIX11/WndProcDelegate");
    /* Delegate.CreateDelegate(Type, MethodInfo), its only form with two parameters */
    void *create = mono_class_get_method_from_name(
        mono_class_from_name(mono_get_corlib(), "System", "Delegate"), "CreateDelegate", 2);
    msg_class = mono_class_from_name(image, FORMS, "Msg");
    from_handle = mono_class_get_method_from_name(control, "FromHandle", 1);
    invoke = mono_class_get_method_from_name(control, "Invoke", 2);
    void *args[] = {mono_type_get_object(mono_domain_get(), mono_class_get_type(proc_type)),
                    mono_method_get_object(mono_domain_get(),
                        mono_class_get_method_from_name(native_window, "WndProc", 4), NULL)};
    void *exc = NULL;
    void *proc = mono_runtime_invoke(create, NULL, args, &exc);
    if (!proc || exc)
        return 0;
    window_proc = mono_gchandle_new(proc, 0);
    return 1;
}

intptr_t SendMessage(intptr_t hwnd, uint32_t msg, intptr_t wparam, intptr_t lparam)
{
    if (!window_proc && !find_forms())
        return 0;
    void *domain = mono_domain_get(), *exc = NULL;
    void *handle[] = {&hwnd};
    void *control = mono_runtime_invoke(from_handle, NULL, handle, &exc);
    if (!control || exc)
        return 0;
    void *values[] = {mono_value_box(domain, mono_get_intptr_class(), &hwnd),
                      mono_value_box(domain, msg_class, &msg),
                      mono_value_box(domain, mono_get_intptr_class(), &wparam),
                      mono_value_box(domain, mono_get_intptr_class(), &lparam)};
    void *message = mono_array_new(domain, mono_get_object_class(), 4);
    for (int i = 0; i < 4; i++)
        mono_gc_wbarrier_set_arrayref(message, mono_array_addr_with_size(message, sizeof(void *), i), values[i]);
    void *args[] = {mono_gchandle_get_target(window_proc), message};
    void *result = mono_runtime_invoke(invoke, control, args, &exc);
    return result && !exc ? *(intptr_t *)mono_object_unbox(result) : 0;
}
