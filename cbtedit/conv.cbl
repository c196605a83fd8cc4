#cbtchedconv
# 古いﾘｽﾄのｷｰ名/新しいﾘｽﾄのｷｰ名
# 古い砲身の向き(dirct)は、ｷｬﾗﾌｧｲﾙを開くときにSetDirctで角度と範囲に変換されます。
hp/life
gmin/amin
gmax/amax
gspd/aspd
