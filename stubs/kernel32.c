/* A stand-in for kernel32's CreateFileA under Mono, for the cash drawer on LPT1 (a Windows DLL,
 * so it cannot be Visual Basic). It opens the named port as a file in the current folder (a
 * file or FIFO named LPT1 stands for the port) through the runtime's System.IO.File.Open, keeps
 * that stream alive, and returns its handle, which Mono's FileStream accepts; -1 when the port
 * cannot be opened. Built by run.sh and .ci/run as libkernel32.so beside the program. */
#include <stdint.h>
#include <mono/jit/jit.h>
#include <mono/metadata/object.h>
#include <mono/metadata/class.h>
#include <mono/metadata/appdomain.h>

static MonoObject *call(MonoClass *klass, const char *name, int count, MonoObject *target, void **args)
{
    MonoObject *error = NULL;
    MonoObject *result = mono_runtime_invoke(mono_class_get_method_from_name(klass, name, count), target, args, &error);
    return error ? NULL : result;
}

intptr_t CreateFileA(const char *name, int access, int share, int security, int disposition, int flags, int template_file)
{
    MonoImage *corlib = mono_get_corlib();
    int mode = 3, readwrite = 3; /* FileMode.Open, FileAccess.ReadWrite */
    void *open_args[] = { mono_string_new(mono_domain_get(), name), &mode, &readwrite };
    MonoObject *stream = call(mono_class_from_name(corlib, "System.IO", "File"), "Open", 3, NULL, open_args);
    if (!stream)
        return -1;
    mono_gchandle_new(stream, 0);
    void *keep_args[] = { stream };
    call(mono_class_from_name(corlib, "System", "GC"), "SuppressFinalize", 1, NULL, keep_args);
    MonoObject *handle = call(mono_object_get_class(stream), "get_SafeFileHandle", 0, stream, NULL);
    MonoObject *value = call(mono_class_from_name(corlib, "System.Runtime.InteropServices", "SafeHandle"), "DangerousGetHandle", 0, handle, NULL);
    return *(intptr_t *)mono_object_unbox(value);
}
