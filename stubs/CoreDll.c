/* Stand-in for the Windows CE device's CoreDll.dll: only KernelIoControl, which File_Finder calls
   to restart the device. It says which control code it was given and returns TRUE; it restarts
   nothing. Built with gcc into libCoreDll.so, which Mono loads for "CoreDll.dll". */
#include <stdio.h>

int KernelIoControl(int dwIoControlCode, void *lpInBuf, int nInBufSize, void *lpOutBuf,
                    int nOutBufSize, int *lpBytesReturned)
{
    printf("KernelIoControl(%d)\n", dwIoControlCode);
    fflush(stdout);
    return 1;
}
