/* Stand-in for GetDeviceUniqueID of coredll.dll, the system library of the Windows Mobile device.
 * The device answers with bytes that are unique to the device and the application data. Here they
 * come from this machine's identity (/etc/machine-id, else the host name) mixed with the
 * application data, so one machine gives the same bytes on every run. Mono loads it as
 * libcoredll.so beside MCalculator.exe. */
#include <stdio.h>
#include <string.h>
#include <unistd.h>

int GetDeviceUniqueID(const unsigned char *appData, int cbAppData, int version,
                      unsigned char *deviceIDOutput, int *pcbDeviceIDOutput)
{
    char machine[256] = "";
    FILE *f = fopen("/etc/machine-id", "r");
    if (f) {
        if (!fgets(machine, sizeof machine, f))
            machine[0] = 0;
        fclose(f);
    }
    if (!machine[0])
        gethostname(machine, sizeof machine - 1);

    for (int i = 0; i < *pcbDeviceIDOutput; i++) {
        /* FNV-1a over the byte's index, the machine identity and the application data. */
        unsigned long long h = 14695981039346656037ULL ^ (unsigned)(i + version);
        for (const char *p = machine; *p; p++)
            h = (h ^ (unsigned char)*p) * 1099511628211ULL;
        for (int j = 0; j < cbAppData; j++)
            h = (h ^ appData[j]) * 1099511628211ULL;
        deviceIDOutput[i] = (unsigned char)(h >> 32);
    }
    return 0;
}
