/* Stand-in for CmAudio8.dll, the C-Media sound card's control library. A sound card is a device,
 * so this one holds its settings in memory: karaoke and key shift state, key shift level, EQ and
 * environment mode. Every call succeeds (returns 1). */
static int karaoke, key_shift_state, key_shift_level, eq_mode, env_mode;

int CMSUP_GetInterface(int *iface) { *iface = 0xC3ED; return 1; }
int CMSUP_ReleaseInterface(int *iface) { *iface = 0; return 1; }
int CMSUP_GetKaraokeState(int iface, int *on) { *on = karaoke; return 1; }
int CMSUP_SetKaraokeState(int iface, int on) { karaoke = on; return 1; }
int CMSUP_GetKeyShiftState(int iface, int *on) { *on = key_shift_state; return 1; }
int CMSUP_SetKeyShiftState(int iface, int on) { key_shift_state = on; return 1; }
int CMSUP_GetKeyShiftLevel(int iface, int *level) { *level = key_shift_level; return 1; }
int CMSUP_SetKeyShiftLevel(int iface, int level) { key_shift_level = level; return 1; }
int CMSUP_GetEQMode(int iface, int *mode) { *mode = eq_mode; return 1; }
int CMSUP_SetEQMode(int iface, int mode) { eq_mode = mode; return 1; }
int CMSUP_GetEnvMode(int iface, int *mode) { *mode = env_mode; return 1; }
int CMSUP_SetEnvMode(int iface, int mode) { env_mode = mode; return 1; }
