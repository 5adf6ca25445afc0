/* Stand-in for Windows' Notepad, which the "new language" button opens on the new .lge file:
 * it prints which file it was asked to open. */
#include <stdio.h>

int main(int argc, char **argv) {
    int i;
    printf("notepad:");
    for (i = 1; i < argc; i++) printf(" %s", argv[i]);
    printf("\n");
    return 0;
}
