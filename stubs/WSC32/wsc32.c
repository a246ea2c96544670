/* Stands in for WSC32.DLL, the Windows serial library that the firmware upload declares (wsc32.vb) and
 * that is not to be had here. Its key (licence) check stays in force: SioKeyCode refuses every key with
 * the code's own "Bad key code" (-108, frmUpdateFirmware.GetErrorText), so the upload stops there.
 * The code calls nothing else of the library before that check, nor after a refusal. */

int SioKeyCode(int keyCode)
{
    (void)keyCode;
    return -108;
}
