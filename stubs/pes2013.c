/* Stand-in for the game, built as pes2013.exe beside the program. It holds memory at the fixed
 * addresses that Run PES patches, with the original bytes that each step waits for, for game
 * versions 1.03 and 1.01. Once a version's last step has written 9, it prints the stadium count and
 * the stadium numbers that the patched pointer leads to, then runs until it is closed. */
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/mman.h>
#include <unistd.h>

#define AT(address) ((volatile uint8_t *)(uintptr_t)(address))

struct version {
    const char *name;
    uintptr_t count, pointer, counts[3], done;
    uint8_t first[4], original[4];
    int shown;
};

static struct version versions[] = {
    {"1.03", 0x529753, 0x529755, {0x8502E2, 0x8502FD, 0x85031B}, 0x532A4B, {0x68, 0x68, 0x40, 0x01}, {0xE0, 0x05, 0x46, 0x01}, 0},
    {"1.01", 0x529921, 0x529923, {0x84D212, 0x84D22D, 0x84D24B}, 0x532B6B, {0x50, 0x28, 0x40, 0x01}, {0x38, 0xBF, 0x45, 0x01}, 0},
};

int main(void)
{
    if (mmap((void *)0x500000, 0xF00000, PROT_READ | PROT_WRITE,
             MAP_PRIVATE | MAP_ANONYMOUS | MAP_FIXED_NOREPLACE, -1, 0) == MAP_FAILED) {
        perror("pes2013: mmap");
        return 1;
    }
    for (int v = 0; v < 2; v++) {
        *AT(versions[v].count) = 49;
        memcpy((void *)versions[v].pointer, versions[v].first, 4);
        for (int i = 0; i < 3; i++) {
            *AT(versions[v].counts[i]) = 49;
            memcpy((void *)(versions[v].counts[i] + 2), versions[v].original, 4);
        }
        *AT(versions[v].done) = 50;
    }
    for (;;) {
        for (int v = 0; v < 2; v++) {
            struct version *game = &versions[v];
            if (game->shown || *AT(game->done) != 9) continue;
            game->shown = 1;
            uintptr_t list = *AT(game->pointer) | *AT(game->pointer + 1) << 8 |
                             *AT(game->pointer + 2) << 16 | (uintptr_t)*AT(game->pointer + 3) << 24;
            printf("%s: %d stadiums:", game->name, *AT(game->count));
            for (int i = 0; i < *AT(game->count); i++) printf(" %d", *AT(list + i));
            printf("\n");
            fflush(stdout);
        }
        usleep(10000);
    }
}
