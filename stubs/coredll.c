/* Stand-in for coredll.dll, the Windows CE system library, with the two calls that the program's
   jobs make. The build compiles it to libcoredll.so beside PellaLia.exe, and the dllmap in
   App.config points the program's DllImports of coredll.dll at it. */
#include <stdio.h>
#include <stdlib.h>

/* Fills the output with bytes derived from the application's seed, so that one seed always gives
   one ID, as on a device. Returns S_OK. */
int GetDeviceUniqueID(const unsigned char *appData, int cbAppData, int version,
                      unsigned char *output, unsigned int *pcbOutput)
{
    unsigned int i;
    int j;
    for (i = 0; i < *pcbOutput; i++) {
        unsigned int hash = 2166136261u ^ (unsigned int)version;
        for (j = 0; j < cbAppData; j++)
            hash = (hash ^ appData[j]) * 16777619u;
        output[i] = (unsigned char)(((hash ^ i) * 16777619u) >> 24);
    }
    return 0;
}

/* Records the registration as a line "<event> <application>" in the file that the environment
   variable COREDLL_EVENTS names, where a run can read it. Returns TRUE. */
int CeRunAppAtEvent(const char *application, int eventId)
{
    const char *path = getenv("COREDLL_EVENTS");
    FILE *log = path ? fopen(path, "a") : NULL;
    if (log) {
        fprintf(log, "%d %s\n", eventId, application);
        fclose(log);
    }
    return 1;
}
