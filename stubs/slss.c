/* Stand-in for the native DreamKey licence library slss.dll, which can't be had here.
   It stands in for a licence service, so it always refuses: no key, no trials, no time left,
   and an activation prompt that never activates. Built as libslss.so, which Mono loads for slss.dll. */

short zv(void) { return 27; }                               /* library version DkBuild is written against */
char zh(int key, short position, short *status) { *status = 0; return 0; } /* no key character read */
short zc(int key) { return -1; }                            /* no key present */
short zu(int key, void *url) { return 0; }                  /* activation prompt: cancelled */
short zw(int key, short trials) { return 0; }               /* no trials left */
short zy(int key, short timeUnit, int amount) { return 0; } /* no time left */
