/*
 * Declares a debug logging contract with a string event for logged info.
 */
namespace OBLEVIO {
    public enum eLogInfoType { Info, Error}

    public interface ILogger {
        event StringEventHandler EventInfoLogged;

        void debug(string value);
    }
}
