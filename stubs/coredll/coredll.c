/* Stand-in for coredll.dll, the Windows CE kernel library that only the phone has. Mono loads it
   as libcoredll.so. KernelIoControl takes the parameters as Form1 declares them; a device reset is
   not rebuilt: it prints the control code it was asked for, in hex, and returns. */
#include <stdint.h>
#include <stdio.h>

void KernelIoControl(int64_t code, int32_t *in, int64_t in_size, uint8_t *out, uint8_t out_size, int32_t *returned)
{
    printf("KernelIoControl 0x%llX\n", (unsigned long long)code);
    fflush(stdout);
}
