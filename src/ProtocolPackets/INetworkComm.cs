/// <summary>
/// Contract for a connection that can be opened, closed and queried as open.
/// </summary>
public interface INetworkComm {
    void Open();
    void Close();
    bool IsOpen();
}
