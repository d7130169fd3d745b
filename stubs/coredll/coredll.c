/* Stand-in for coredll.dll, the Windows CE kernel library that only the phone has. Mono loads it
   as libcoredll.so. KernelIoControl takes the native parameters, the code and the sizes as 32-bit
   DWORDs; a device reset is not rebuilt: it prints the control code it was asked for, in hex, and
   returns. */
#include <stdint.h>
#include <stdio.h>

void KernelIoControl(uint32_t code, void *in, uint32_t in_size, void *out, uint32_t out_size, uint32_t *returned)
{
    printf("KernelIoControl 0x%X\n", code);
    fflush(stdout);
}
