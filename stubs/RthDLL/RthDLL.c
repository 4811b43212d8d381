/*
 * Stand-in for RthDLL.dll, the Windows DLL that drives an Xbox debug kit, and for the console
 * behind it. It makes no network traffic: InitRTH only checks the address, and the console's
 * memory is a table in this process. Built with gcc as libRthDLL.so, which Mono loads for
 * DllImport("RthDLL.dll").
 */
#include <arpa/inet.h>
#include <stdlib.h>
#include <string.h>

struct cell { unsigned int addr; unsigned char value; };

static int connected;
static int running = 1;
static struct cell *memory;
static size_t used, room;

static struct cell *find(unsigned int addr)
{
    for (size_t i = 0; i < used; i++)
        if (memory[i].addr == addr) return &memory[i];
    return NULL;
}

static void store(unsigned int addr, unsigned char value)
{
    struct cell *c = find(addr);
    if (c == NULL) {
        if (used == room) {
            room = room ? room * 2 : 64;
            memory = realloc(memory, room * sizeof *memory);
        }
        c = &memory[used++];
        c->addr = addr;
    }
    c->value = value;
}

/* Returns 1 and connects when ip is a dotted IPv4 address, else 0. */
int InitRTH(const char *ip)
{
    struct in_addr a;
    connected = ip != NULL && inet_pton(AF_INET, ip, &a) == 1;
    return connected;
}

void DeInitRTH(void) { connected = 0; }

/* Stores the low size bytes (1, 2 or 4) of data at addr, little-endian. */
void Poke(unsigned int addr, unsigned int data, int size)
{
    if (!connected || (size != 1 && size != 2 && size != 4)) return;
    for (int i = 0; i < size; i++) store(addr + i, (unsigned char)(data >> (8 * i)));
}

void Stop(void) { if (connected) running = 0; }

void Go(void) { if (connected) running = 1; }

/* Four bytes from addr; 0 where nothing was poked, and 0 while not connected. */
unsigned int GetUint(unsigned int addr)
{
    unsigned int v = 0;
    if (!connected) return 0;
    for (int i = 0; i < 4; i++) {
        struct cell *c = find(addr + i);
        if (c != NULL) v |= (unsigned int)c->value << (8 * i);
    }
    return v;
}

/* The float's bit pattern. */
unsigned int ConvertFloat(float f)
{
    unsigned int bits;
    memcpy(&bits, &f, sizeof bits);
    return bits;
}
