// Stands in for the outside Rs232 serial port class (type Rs232), which is not to be had here: the members the
// programs call, on System.IO.Ports. Port n is the device that the environment variable RS232_COM<n> names
// (else COMn on Windows, /dev/ttyS<n-1> elsewhere). A pseudo-terminal (such as the autoloader stand-in's end of
// a socat pair) has no modem lines, which Mono's SerialPort insists on, so it is read and written directly.
using System;
using System.IO;
using System.IO.Ports;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

public class Rs232
{
    public enum DataParity
    {
        Parity_None = 0,
        Parity_Odd,
        Parity_Even,
        Parity_Mark
    }

    public enum DataStopBit
    {
        StopBit_1 = 1,
        StopBit_2
    }

    [Flags]
    public enum EventMasks
    {
        evReceive = 1
    }

    public delegate void CommEventEventHandler(Rs232 source, EventMasks Mask);

    /// <summary>Raised with evReceive when data arrives; InputStream then holds it.</summary>
    public event CommEventEventHandler CommEvent;

    public int Port { get; set; } = 1;
    public int BaudRate { get; set; } = 9600;
    /// <summary>Write time-out in milliseconds.</summary>
    public int Timeout { get; set; } = 70;
    public int DataBit { get; set; } = 8;
    public DataStopBit StopBit { get; set; } = DataStopBit.StopBit_1;
    public DataParity Parity { get; set; } = DataParity.Parity_None;

    private SerialPort port;
    private int ptyFd = -1;
    private volatile bool isOpen;
    private Thread reader;
    private SynchronizationContext context;
    private byte[] input = new byte[0];

    /// <summary>The device of this port number on this machine.</summary>
    public static string DeviceName(int port)
    {
        string device = Environment.GetEnvironmentVariable("RS232_COM" + port);
        if (!string.IsNullOrEmpty(device))
            return device;
        return Path.DirectorySeparatorChar == '\\' ? "COM" + port : "/dev/ttyS" + (port - 1);
    }

    public void Open()
    {
        string device = DeviceName(Port);
        ptyFd = OpenPseudoTerminal(device);
        if (ptyFd < 0)
        {
            port = new SerialPort(device, BaudRate, (Parity)(int)Parity, DataBit, StopBit == DataStopBit.StopBit_2 ? StopBits.Two : StopBits.One);
            port.ReadTimeout = 100;
            if (Timeout > 0)
                port.WriteTimeout = Timeout;
            port.Open();
        }
        isOpen = true;
        reader = new Thread(ReadLoop) { IsBackground = true, Name = "Rs232 COM" + Port };
        reader.Start();
    }

    /// <summary>From now on CommEvent is raised, on the thread that enabled it where that thread runs a message loop.</summary>
    public void EnableEvents()
    {
        context = SynchronizationContext.Current;
    }

    public void Write(string Buffer)
    {
        byte[] data = Encoding.GetEncoding(28591).GetBytes(Buffer);
        if (ptyFd >= 0)
        {
            if (write(ptyFd, data, (IntPtr)data.Length).ToInt64() != data.Length)
                throw new IOException("Write failed on COM" + Port);
        }
        else
        {
            if (port == null)
                throw new InvalidOperationException("COM" + Port + " is not open");
            port.Write(data, 0, data.Length);
        }
    }

    public void Close()
    {
        isOpen = false;
        if (reader != null && reader != Thread.CurrentThread)
            reader.Join(1000);
        reader = null;
        if (port != null)
            port.Close();
        port = null;
        if (ptyFd >= 0)
            close(ptyFd);
        ptyFd = -1;
    }

    /// <summary>The bytes received with the last CommEvent.</summary>
    public byte[] InputStream
    {
        get { return input; }
    }

    public string InputStreamString
    {
        get { return Encoding.GetEncoding(28591).GetString(input); }
    }

    private void ReadLoop()
    {
        byte[] buffer = new byte[4096];
        while (isOpen)
        {
            int count = 0;
            try
            {
                count = ptyFd >= 0 ? ReadPseudoTerminal(buffer) : port.Read(buffer, 0, buffer.Length);
            }
            catch (TimeoutException)
            {
            }
            catch (Exception)
            {
                if (isOpen) Thread.Sleep(100);
            }
            if (count <= 0 || !isOpen)
                continue;
            byte[] data = new byte[count];
            Array.Copy(buffer, data, count);
            if (context != null)
                context.Post(state => Raise((byte[])state), data);
            else if (CommEvent != null)
                Raise(data);
        }
    }

    private void Raise(byte[] data)
    {
        input = data;
        CommEventEventHandler handler = CommEvent;
        if (handler != null && (context == null || isOpen))
            handler(this, EventMasks.evReceive);
    }

    // A pseudo-terminal, read and written through the C library.
    private const int O_RDWR = 2, O_NOCTTY = 0x100;
    private const short POLLIN = 1;

    [StructLayout(LayoutKind.Sequential)]
    private struct PollFd
    {
        public int fd;
        public short events;
        public short revents;
    }

    [DllImport("libc", SetLastError = true)]
    private static extern int open(string path, int flags);
    [DllImport("libc", SetLastError = true)]
    private static extern IntPtr read(int fd, byte[] buffer, IntPtr count);
    [DllImport("libc", SetLastError = true)]
    private static extern IntPtr write(int fd, byte[] buffer, IntPtr count);
    [DllImport("libc")]
    private static extern int close(int fd);
    [DllImport("libc")]
    private static extern IntPtr ttyname(int fd);
    [DllImport("libc", SetLastError = true)]
    private static extern int poll([In, Out] PollFd[] fds, uint count, int timeout);

    /// <summary>The device opened directly where it is a pseudo-terminal; else -1.</summary>
    private static int OpenPseudoTerminal(string device)
    {
        if (Path.DirectorySeparatorChar == '\\')
            return -1;
        int fd = open(device, O_RDWR | O_NOCTTY);
        if (fd < 0)
            return -1;
        IntPtr name = ttyname(fd);
        if (name != IntPtr.Zero && Marshal.PtrToStringAnsi(name).StartsWith("/dev/pts/"))
            return fd;
        close(fd);
        return -1;
    }

    private int ReadPseudoTerminal(byte[] buffer)
    {
        PollFd[] fds = { new PollFd { fd = ptyFd, events = POLLIN } };
        if (poll(fds, 1, 100) <= 0)
            return 0;
        if ((fds[0].revents & POLLIN) == 0)
        {
            // The far end is gone (hang-up): wait for it rather than spin.
            Thread.Sleep(100);
            return 0;
        }
        return (int)read(ptyFd, buffer, (IntPtr)buffer.Length).ToInt64();
    }
}
