
/*
 * Enumerates three application categories: user, system, and an unknown fallback.
 */
namespace PriviZo.Functions.FileManager {
    enum AppType {

        User,
        System,
        Unknow,

    };

}
