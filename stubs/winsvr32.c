/* Stand-in for winsvr32.dll, the game's message bridge, built by run.sh into libwinsvr32.so beside
 * Belnoria.exe. There is no game here, so it holds no connection and GetSVR reports no message. */
void StartSVR(void) {}

void StopSVR(void) {}

void GetSVR(void *data, long long *sent)
{
    (void)data;
    *sent = 0;
}

void SendSVR(void *data) { (void)data; }
