/*
 * Stand-in for PCI1230.dll, the driver of the PCI-1230 digital I/O card, which can't be had here.
 * Built as libPCI1230.so, which Mono loads for Lib "PCI1230.dll" (src/PCI1230.vb).
 *
 * Cards are files: card N is present while the folder named by PCI1230_CARDS holds a file named N.
 * That file is one line of two decimal numbers, the card's input word and its output word.
 * With PCI1230_CARDS unset, no card is present.
 */
#include <stdio.h>
#include <stdlib.h>
#include <unistd.h>

#define PCI1230Success 1024
#define PCI1230ApiFailed 1025
#define PCI1230DevNotFind 1027

static int card_path(unsigned int board_id, char *path, size_t size)
{
    const char *folder = getenv("PCI1230_CARDS");
    if (folder == NULL)
        return 0;
    snprintf(path, size, "%s/%u", folder, board_id);
    return access(path, F_OK) == 0;
}

static unsigned int read_card(const char *path, unsigned int *input, unsigned int *output)
{
    FILE *file = fopen(path, "r");
    if (file == NULL)
        return PCI1230ApiFailed;
    int count = fscanf(file, "%u %u", input, output);
    fclose(file);
    return count == 2 ? PCI1230Success : PCI1230ApiFailed;
}

unsigned int Pci1230Open(unsigned int board_id)
{
    char path[4096];
    return card_path(board_id, path, sizeof path) ? PCI1230Success : PCI1230DevNotFind;
}

unsigned int Pci1230Read(unsigned int board_id, unsigned int *data)
{
    char path[4096];
    unsigned int input, output;
    if (!card_path(board_id, path, sizeof path))
        return PCI1230DevNotFind;
    unsigned int result = read_card(path, &input, &output);
    if (result == PCI1230Success)
        *data = input;
    return result;
}

unsigned int Pci1230Write(unsigned int board_id, unsigned int writedata)
{
    char path[4096];
    unsigned int input, output;
    if (!card_path(board_id, path, sizeof path))
        return PCI1230DevNotFind;
    unsigned int result = read_card(path, &input, &output);
    if (result != PCI1230Success)
        return result;
    FILE *file = fopen(path, "w");
    if (file == NULL)
        return PCI1230ApiFailed;
    fprintf(file, "%u %u\n", input, writedata);
    return fclose(file) == 0 ? PCI1230Success : PCI1230ApiFailed;
}
