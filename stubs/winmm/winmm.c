/*
 * Stand-in for winmm.dll, the Windows multimedia library, which this machine does not have.
 * galriDex calls its PlaySound when an alarm with ReminderPlaySound fires. This one plays
 * nothing: it prints which file it was asked to play and returns success, so the alarm's tick
 * runs to its end. Built as libwinmm.so, the name Mono looks up for winmm.dll.
 */
#include <stdio.h>

int PlaySound(const char *strSound, void *nMod, int nFlag)
{
	printf("PlaySound: %s\n", strSound ? strSound : "");
	fflush(stdout);
	return 1;
}
