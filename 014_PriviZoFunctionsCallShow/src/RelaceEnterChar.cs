using System.Runtime.CompilerServices;

namespace PriviZo.Functions.CallShow
{
    //替换掉特殊得回车
    public class RelaceEnterChar
    {
    }
}
