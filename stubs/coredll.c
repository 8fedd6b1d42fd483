/* Stand-in for coredll, the handheld's system DLL. Built into libcoredll.so, it answers the
 * calls that Form1 makes through DllImport. Power readings come from Linux's power-supply
 * class (/sys/class/power_supply, or the folder named by POWER_SUPPLY_DIR). */
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct {
    uint8_t ACLineStatus, BatteryFlag, BatteryLifePercent, Reserved1;
    int32_t BatteryLifeTime, BatteryFullLifeTime;
    uint8_t Reserved2, BackupBatteryFlag, BackupBatteryLifePercent, Reserved3;
    int32_t BackupBatteryLifeTime, BackupBatteryFullLifeTime;
} SYSTEM_POWER_STATUS_EX;

typedef struct {
    SYSTEM_POWER_STATUS_EX base;
    int32_t BatteryVoltage, BatteryCurrent, BatteryAverageCurrent, BatteryAverageInterval;
    int32_t BatterymAHourConsumed, BatteryTemperature, BackupBatteryVoltage;
    uint8_t BatteryChemistry;
} SYSTEM_POWER_STATUS_EX2;

/* Reads the first line of dir/entry/name into buf; returns 0 when the file is missing. */
static int read_value(const char *dir, const char *entry, const char *name, char *buf, size_t size)
{
    char path[4096];
    snprintf(path, sizeof path, "%s/%s/%s", dir, entry, name);
    FILE *f = fopen(path, "r");
    if (!f)
        return 0;
    if (!fgets(buf, (int)size, f))
        buf[0] = 0;
    fclose(f);
    buf[strcspn(buf, "\r\n")] = 0;
    return 1;
}

static void read_power(SYSTEM_POWER_STATUS_EX2 *s)
{
    const char *dir = getenv("POWER_SUPPLY_DIR");
    struct dirent **names;
    char type[64], value[64];
    int found_mains = 0, found_battery = 0;

    memset(s, 0, sizeof *s);
    s->base.ACLineStatus = 255;
    s->base.BatteryFlag = 0x80;
    s->base.BatteryLifePercent = 255;
    s->base.BatteryLifeTime = s->base.BatteryFullLifeTime = -1;
    s->base.BackupBatteryFlag = 0x80;
    s->base.BackupBatteryLifePercent = 255;
    s->base.BackupBatteryLifeTime = s->base.BackupBatteryFullLifeTime = -1;
    s->BatteryChemistry = 255;

    if (!dir)
        dir = "/sys/class/power_supply";
    int n = scandir(dir, &names, NULL, alphasort);
    for (int i = 0; i < n; i++) {
        const char *entry = names[i]->d_name;
        if (entry[0] != '.' && read_value(dir, entry, "type", type, sizeof type)) {
            if (!found_mains && strcmp(type, "Mains") == 0) {
                found_mains = 1;
                if (read_value(dir, entry, "online", value, sizeof value))
                    s->base.ACLineStatus = (uint8_t)atoi(value);
            } else if (!found_battery && strcmp(type, "Battery") == 0) {
                found_battery = 1;
                if (read_value(dir, entry, "capacity", value, sizeof value))
                    s->base.BatteryLifePercent = (uint8_t)atoi(value);
                s->base.BatteryFlag = 0;
                if (read_value(dir, entry, "capacity_level", value, sizeof value)) {
                    if (!strcmp(value, "Full") || !strcmp(value, "High") || !strcmp(value, "Normal"))
                        s->base.BatteryFlag = 0x1;
                    else if (!strcmp(value, "Low"))
                        s->base.BatteryFlag = 0x2;
                    else if (!strcmp(value, "Critical"))
                        s->base.BatteryFlag = 0x4;
                }
                if (read_value(dir, entry, "status", value, sizeof value)
                    && !strcmp(value, "Charging"))
                    s->base.BatteryFlag |= 0x8;
                if (read_value(dir, entry, "voltage_now", value, sizeof value))
                    s->BatteryVoltage = (int32_t)(atol(value) / 1000);
                if (read_value(dir, entry, "technology", value, sizeof value)) {
                    if (!strcmp(value, "NiCd"))
                        s->BatteryChemistry = 2;
                    else if (!strcmp(value, "NiMH"))
                        s->BatteryChemistry = 3;
                    else if (!strcmp(value, "Li-ion"))
                        s->BatteryChemistry = 4;
                    else if (!strcmp(value, "Li-poly"))
                        s->BatteryChemistry = 5;
                }
            }
        }
        free(names[i]);
    }
    if (n >= 0)
        free(names);
}

void *ExtractIconEx(const char *file, int index, int large, void **icon, int count)
{
    *icon = 0;
    return 0;
}

int GetSystemPowerStatusEx(SYSTEM_POWER_STATUS_EX *status, int update)
{
    SYSTEM_POWER_STATUS_EX2 s;
    read_power(&s);
    *status = s.base;
    return 1;
}

uint32_t GetSystemPowerStatusEx2(SYSTEM_POWER_STATUS_EX2 *status, uint32_t length, int update)
{
    SYSTEM_POWER_STATUS_EX2 s;
    read_power(&s);
    uint32_t written = length < sizeof s ? length : (uint32_t)sizeof s;
    memcpy(status, &s, written);
    return written;
}
