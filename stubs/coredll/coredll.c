/*
 * Stand-in for Windows CE's system library coredll.dll, built as libcoredll.so and reached
 * through the dllmap in App.config. It holds only the entry points that SlyBalls calls:
 * the device ID (from this machine's own id), MD5 through OpenSSL's libcrypto behind the
 * CryptoAPI calls, CreateProcess on a program found on PATH with CloseHandle for the handles
 * it gives, and the input panel, which this machine does not have.
 */
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <unistd.h>
#include <openssl/evp.h>

extern char **environ;

typedef int BOOL;
#define TRUE 1
#define FALSE 0

/* ---- KernelIoControl ---- */

#define IOCTL_HAL_GET_DEVICEID 0x01010054
#define DEVICE_ID_HEADER 20 /* dwSize, dwPresetIDOffset, dwPresetIDBytes, dwPlatformIDOffset, dwPlatformIDBytes */
#define PRESET_ID_BYTES 10
#define PLATFORM_ID_BYTES 16

/* The 16 bytes of the machine-id file, else gethostid's 4 bytes followed by zeros. */
static void read_machine_id(unsigned char id[PLATFORM_ID_BYTES])
{
    unsigned int b;
    int n = 0;
    FILE *f = fopen("/etc/machine-id", "r");

    memset(id, 0, PLATFORM_ID_BYTES);
    if (f) {
        while (n < PLATFORM_ID_BYTES && fscanf(f, "%2x", &b) == 1)
            id[n++] = (unsigned char)b;
        fclose(f);
    }
    if (n < PLATFORM_ID_BYTES) {
        uint32_t h = (uint32_t)gethostid();
        memset(id, 0, PLATFORM_ID_BYTES);
        memcpy(id, &h, sizeof h);
    }
}

static void put32(unsigned char *p, int32_t v)
{
    memcpy(p, &v, sizeof v);
}

BOOL KernelIoControl(int dwIoControlCode, void *lpInBuf, int nInBufSize,
                     unsigned char *lpOutBuf, int nOutBufSize, int *lpBytesReturned)
{
    unsigned char id[PLATFORM_ID_BYTES];
    const int preset = DEVICE_ID_HEADER, platform = preset + PRESET_ID_BYTES;
    const int size = platform + PLATFORM_ID_BYTES;

    (void)lpInBuf;
    (void)nInBufSize;
    if (dwIoControlCode != IOCTL_HAL_GET_DEVICEID || lpOutBuf == NULL || nOutBufSize < size)
        return FALSE;

    read_machine_id(id);
    put32(lpOutBuf, size);
    put32(lpOutBuf + 4, preset);
    put32(lpOutBuf + 8, PRESET_ID_BYTES);
    put32(lpOutBuf + 12, platform);
    put32(lpOutBuf + 16, PLATFORM_ID_BYTES);
    memcpy(lpOutBuf + preset, id, PRESET_ID_BYTES);
    memcpy(lpOutBuf + platform, id, PLATFORM_ID_BYTES);
    if (lpBytesReturned)
        *lpBytesReturned = size;
    return TRUE;
}

/* ---- CryptoAPI: handles are small integers, n standing for slot n - 1 ---- */

#define PROV_RSA_FULL 1
#define CALG_MD5 0x8003
#define HP_HASHVAL 2
#define HP_HASHSIZE 4
#define MD5_BYTES 16
#define SLOTS 64

static char providers[SLOTS];
static EVP_MD_CTX *hashes[SLOTS];

BOOL CryptAcquireContext(int *phProv, const char *pszContainer, const char *pszProvider,
                         int dwProvType, int dwFlags)
{
    int i;

    (void)pszContainer;
    (void)pszProvider;
    (void)dwFlags;
    if (dwProvType != PROV_RSA_FULL)
        return FALSE;
    for (i = 0; i < SLOTS; i++) {
        if (!providers[i]) {
            providers[i] = 1;
            *phProv = i + 1;
            return TRUE;
        }
    }
    return FALSE;
}

int CryptReleaseContext(int hProv, int dwFlags)
{
    (void)dwFlags;
    if (hProv < 1 || hProv > SLOTS || !providers[hProv - 1])
        return FALSE;
    providers[hProv - 1] = 0;
    return TRUE;
}

static EVP_MD_CTX *hash_of(int hHash)
{
    return (hHash < 1 || hHash > SLOTS) ? NULL : hashes[hHash - 1];
}

BOOL CryptCreateHash(int hProv, int Algid, int hKey, int dwFlags, int *phHash)
{
    int i;

    (void)hKey;
    (void)dwFlags;
    if (hProv < 1 || hProv > SLOTS || !providers[hProv - 1] || Algid != CALG_MD5)
        return FALSE;
    for (i = 0; i < SLOTS; i++) {
        if (!hashes[i]) {
            hashes[i] = EVP_MD_CTX_new();
            if (!hashes[i] || !EVP_DigestInit_ex(hashes[i], EVP_md5(), NULL)) {
                EVP_MD_CTX_free(hashes[i]);
                hashes[i] = NULL;
                return FALSE;
            }
            *phHash = i + 1;
            return TRUE;
        }
    }
    return FALSE;
}

BOOL CryptHashData(int hHash, const unsigned char *pbData, int dwDataLen, int dwFlags)
{
    EVP_MD_CTX *ctx = hash_of(hHash);

    (void)dwFlags;
    return ctx != NULL && dwDataLen >= 0 && EVP_DigestUpdate(ctx, pbData, (size_t)dwDataLen);
}

BOOL CryptGetHashParam(int hHash, int dwParam, unsigned char *pbData, int *pdwDataLen, int dwFlags)
{
    EVP_MD_CTX *ctx = hash_of(hHash), *copy;
    BOOL ok;

    (void)dwFlags;
    if (ctx == NULL)
        return FALSE;
    if (dwParam == HP_HASHSIZE) {
        /* Without a buffer only the length is told. The caller passes a 32-bit 0 here, so
           only the low half of the argument is read. */
        if ((uint32_t)(uintptr_t)pbData != 0) {
            if (*pdwDataLen < 4)
                return FALSE;
            put32(pbData, MD5_BYTES);
        }
        *pdwDataLen = 4;
        return TRUE;
    }
    if (dwParam != HP_HASHVAL || pbData == NULL || *pdwDataLen < MD5_BYTES)
        return FALSE;
    /* Finished on a copy, so the value can be asked for again. */
    copy = EVP_MD_CTX_new();
    ok = copy != NULL && EVP_MD_CTX_copy_ex(copy, ctx) && EVP_DigestFinal_ex(copy, pbData, NULL);
    EVP_MD_CTX_free(copy);
    if (ok)
        *pdwDataLen = MD5_BYTES;
    return ok;
}

int CryptDestroyHash(int hHash)
{
    EVP_MD_CTX *ctx = hash_of(hHash);

    if (ctx == NULL)
        return FALSE;
    EVP_MD_CTX_free(ctx);
    hashes[hHash - 1] = NULL;
    return TRUE;
}

/* ---- CreateProcess and CloseHandle: handles are small integers as above, each holding the
   child's pid; a process gets one for itself and one for its thread ---- */

static pid_t handles[SLOTS];

static intptr_t new_handle(pid_t pid)
{
    int i;

    for (i = 0; i < SLOTS; i++) {
        if (!handles[i]) {
            handles[i] = pid;
            return i + 1;
        }
    }
    return 0;
}

BOOL CloseHandle(intptr_t hObject)
{
    if (hObject < 1 || hObject > SLOTS || !handles[hObject - 1])
        return FALSE;
    handles[hObject - 1] = 0;
    return TRUE;
}

typedef struct {
    intptr_t hProcess;
    intptr_t hThread;
    int32_t dwProcessId;
    int32_t dwThreadId;
} PROCESS_INFORMATION;

/* Starts imageName, found on PATH, with the command line as its one argument. It fails when
   no two handles are free. */
int CreateProcess(const char *imageName, const char *cmdLine, void *lpProcessAttributes,
                  void *lpThreadAttributes, int bInheritHandles, int dwCreationFlags,
                  void *lpEnvironment, void *lpszCurrentDir, void *si, PROCESS_INFORMATION *pi)
{
    char *argv[] = { (char *)imageName, (char *)cmdLine, NULL };
    pid_t pid;
    int i, unused = 0;

    (void)lpProcessAttributes;
    (void)lpThreadAttributes;
    (void)bInheritHandles;
    (void)dwCreationFlags;
    (void)lpEnvironment;
    (void)lpszCurrentDir;
    (void)si;
    for (i = 0; i < SLOTS; i++)
        unused += !handles[i];
    if (imageName == NULL || pi == NULL || unused < 2
        || posix_spawnp(&pid, imageName, NULL, NULL, argv, environ) != 0)
        return FALSE;
    pi->hProcess = new_handle(pid);
    pi->hThread = new_handle(pid);
    pi->dwProcessId = pid;
    pi->dwThreadId = pid;
    return TRUE;
}

/* ---- SipShowIM: there is no input panel to show or hide ---- */

int SipShowIM(int dwFlag)
{
    (void)dwFlag;
    return TRUE;
}
