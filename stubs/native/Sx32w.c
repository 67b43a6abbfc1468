/* Stand-in for Sx32w.dll, the protect-key driver, built as libSx32w.so. No key can be attached
   here, so it answers as the driver does when none is: the packet calls succeed, and every call
   that asks a key unit answers that no unit was found. The licence check stays in force. */

#define NO_UNIT_FOUND 1 /* any status but 0 is a failure to the callers */

short RNBOsproFormatPacket(void *packet, short size) { return 0; }
short RNBOsproInitialize(void *packet) { return 0; }
short RNBOsproSetContactServer(void *packet, const char *server) { return 0; }
short RNBOsproRead(void *packet, short address, short *datum) { return NO_UNIT_FOUND; }
short RNBOsproReleaseLicense(void *packet, short cell, int *sublicenses) { return NO_UNIT_FOUND; }
