/* Stand-in for the phone's TouchFlo shell (manila.exe), which this machine lacks. Started, it opens its
   main window (class Manila) and its soft-key window (class menu_worker) in coredll's window table, both
   visible, under its own process id, and runs until it is killed. */
#include <stdint.h>
#include <unistd.h>

intptr_t AddWindow(const char *cls, const char *text, int visible);

int main(void)
{
    AddWindow("menu_worker", "", 1);
    AddWindow("Manila", "", 1);
    for (;;) pause();
}
