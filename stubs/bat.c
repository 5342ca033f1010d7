/* Stand-in for the Windows shell's association of .bat files with cmd.exe (part of Windows,
 * not rebuilt). Loaded into Mono with LD_PRELOAD, it lets Mono's execute check pass for a
 * *.bat and turns its execve of a *.bat into the stand-in cmd (CMD, set when it is built)
 * with the script as argument. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

static int is_bat(const char *path)
{
    size_t n = strlen(path);
    return n > 4 && strcasecmp(path + n - 4, ".bat") == 0;
}

int access(const char *path, int mode)
{
    int (*real)(const char *, int) = dlsym(RTLD_NEXT, "access");
    return real(path, is_bat(path) ? F_OK : mode);
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    int (*real)(const char *, char *const[], char *const[]) = dlsym(RTLD_NEXT, "execve");
    char *const cmd[] = {"sh", CMD, (char *)path, NULL};
    return is_bat(path) ? real("/bin/sh", cmd, envp) : real(path, argv, envp);
}
