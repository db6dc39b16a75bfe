/* Stand-in for wibdll.dll, the driver of the Weather-Info-Box (NAVTEX and weather receiver with
 * barometer), which can't be had. The box's memory is read from the text file named by the
 * environment variable WIBDLL_DATA; without that file no box is connected. Its lines:
 *   device N                       WIB.eDevice value of the box
 *   pressure HPA                   current air pressure
 *   temperature CELSIUS            current temperature
 *   baro HPA YY MM DD HH MI SS     one barograph element (the box keeps 2881: 48 hours by minute;
 *                                  a slot past those given reads as empty, all zero)
 *   msg TYPE ID TEXT               one message, TYPE a WIB.eTypeOfMessage value
 * Built by 036's project with gcc and mapped by WIBReaderDll.dll.config. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

enum { BAROGRAPH = 6, TEMPERATURE = 10, PRESSURE = 11, MAXBARO = 2881, MAXMSG = 256 };

#pragma pack(push, 1)
typedef struct { float pressure; unsigned char hour, minute, second, day, month, year; } baro_t;
typedef struct { char id[6]; int count; double time; } head_t;
#pragma pack(pop)

typedef struct { int type; char id[6]; char text[1024]; } msg_t;

static int device;
static float pressure, temperature;
static baro_t baro[MAXBARO];
static int nbaro, nmsg;
static msg_t msgs[MAXMSG];

static void load(void)
{
	const char *path = getenv("WIBDLL_DATA");
	FILE *f = path ? fopen(path, "r") : NULL;
	char line[1100], key[16];
	int v[6], n;
	device = nbaro = nmsg = 0;
	if (!f)
		return;
	while (fgets(line, sizeof line, f)) {
		line[strcspn(line, "\r\n")] = 0;
		if (sscanf(line, "%15s", key) != 1)
			continue;
		if (!strcmp(key, "device"))
			sscanf(line, "%*s %d", &device);
		else if (!strcmp(key, "pressure"))
			sscanf(line, "%*s %f", &pressure);
		else if (!strcmp(key, "temperature"))
			sscanf(line, "%*s %f", &temperature);
		else if (!strcmp(key, "baro") && nbaro < MAXBARO) {
			baro_t *b = &baro[nbaro];
			if (sscanf(line, "%*s %f %d %d %d %d %d %d", &b->pressure, &v[0], &v[1], &v[2], &v[3], &v[4], &v[5]) == 7) {
				b->year = v[0]; b->month = v[1]; b->day = v[2];
				b->hour = v[3]; b->minute = v[4]; b->second = v[5];
				nbaro++;
			}
		} else if (!strcmp(key, "msg") && nmsg < MAXMSG) {
			msg_t *m = &msgs[nmsg];
			n = 0;
			if (sscanf(line, "%*s %d %5s %n", &m->type, m->id, &n) == 2 && n > 0) {
				strncpy(m->text, line + n, sizeof m->text - 1);
				nmsg++;
			}
		}
	}
	fclose(f);
}

static msg_t *find(int type, int index)
{
	for (int i = 0; i < nmsg; i++)
		if (msgs[i].type == type && index-- == 0)
			return &msgs[i];
	return NULL;
}

int WibOpenDevice(void) { load(); return device; }

void WibCloseDevice(void) { }

void WibReadAllDataFromDevice(void) { load(); }

int WibGetCountOfMessages(int type)
{
	int count = 0;
	if (type == BAROGRAPH)
		return nbaro;
	for (int i = 0; i < nmsg; i++)
		count += msgs[i].type == type;
	return count;
}

int WibGetMessageHead(int type, int index, head_t *head)
{
	msg_t *m = find(type, index);
	if (!m || !head)
		return 0;
	memset(head, 0, sizeof *head);
	memcpy(head->id, m->id, sizeof head->id);
	head->count = (int)strlen(m->text);
	return 1;
}

int WibGetMessage(int type, int index, void *data)
{
	msg_t *m;
	if (type == TEMPERATURE || type == PRESSURE) {
		*(float *)data = type == TEMPERATURE ? temperature : pressure;
		return 1;
	}
	if (type == BAROGRAPH) {
		if (index < 0 || index >= nbaro) {
			memset(data, 0, sizeof(baro_t));
			return 0;
		}
		memcpy(data, &baro[index], sizeof(baro_t));
		return 1;
	}
	if (!(m = find(type, index)))
		return 0;
	strcpy((char *)data, m->text);
	return 1;
}
