/* Stand-in for pragmasys, the telnet server's client-pipe library (a Windows DLL of the telnet
 * server). It opens the file named by PRAGMASYS_PIPE (appended to), else the terminal, and writes
 * the bytes it is given. Build: gcc -shared -fPIC -o libpragmasys.so pragmasys.c */
#include <fcntl.h>
#include <stdlib.h>
#include <unistd.h>

static int client_pipe = -1;

/* Non-zero when the pipe could be opened. */
int PragmaOpenClientPipe(void)
{
    const char *name = getenv("PRAGMASYS_PIPE");
    client_pipe = open(name && *name ? name : "/dev/tty", O_WRONLY | O_APPEND | O_CREAT, 0644);
    return client_pipe >= 0;
}

int PragmaWritePipe(char *buf, int len)
{
    return (int)write(client_pipe, buf, len);
}

int PragmaCloseClientPipe(void)
{
    int closed = close(client_pipe) == 0;
    client_pipe = -1;
    return closed;
}
