/*
 * Update states with fixed codes: 0 to 3 name download stages, including DOWNLOAD_ERROR at 2, and
 * 4 to 6 name local update, install and not-allowed states.
 */
using DorroRo.Framework;

using DorroRo.Exception;

namespace DorroRo.Domain
{
    public enum UpdateState
    {
        UPDATESTATE_JNULL = -1,
        UPDATESTATE_NO_DOWNLOAD = 0,
        UPDATESTATE_DOWNLOADING = 1,
        UPDATESTATE_DOWNLOAD_ERROR = 2,
        UPDATESTATE_DOWNLOADED = 3,
        UPDATESTATE_INVALID_OR_NOT_FOUND_LOCAL_UPDATE = 4,
        UPDATESTATE_UPDATE_INSTALL_ERROR = 5,
        UPDATESTATE_UPDATE_NOT_ALLOWED = 6

	}
}
